' Exports the visible delinquency grid to a new Excel worksheet on a background worker, and
' switches the control between its simple and complex grid views. A bwReport DoWork run calls
' PrintReport, which reads whichever grid is visible, writes optional title, date, record count
' and filter lines, then a header row and one text row per grid row, reporting progress as it
' goes. RunWorkerCompleted then closes fStatus. The view switch flips the visibility of dgSimple
' and dgComplex, which is the same test PrintReport later uses to pick its grid, and stores the
' choice in vs. Each handler logs its entry, times itself, logs and rethrows faults, and logs
' elapsed time in Finally.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports ReportGenUtility
Imports EO.Pdf
Imports DevExpress.Utils.Editors.Design
Imports ControlsLib
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraBars
Imports ControlsLib.BMDataGridView
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPrinting
Imports System.ComponentModel

Partial Public Class frmDelinquencyViewer
    Inherits DevExpress.XtraEditors.XtraUserControl


    ''' <summary>
    ''' Builds the worksheet from the top down and then hands the live Excel window to the user. The
    ''' shared bLoadCancelled flag is polled for every column and every row; an Exit Sub inside the
    ''' Try still runs Finally, which quits the half-built Excel instance.
    ''' </summary>
    Private Sub PrintReport()


        Logger.EnterIgnoreMissingClientData(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer")

        Dim sw As New System.Diagnostics.Stopwatch
        sw.Start()

        ' Declared outside the Try so Finally can see it. It stays non-Nothing only until the
        ' hand-off near the end, so Finally quits Excel only when the method fails or is cancelled
        ' before that point.
        Dim XL As Microsoft.Office.Interop.Excel.Application = Nothing

        Try

            Dim dgLayout As BMDataGridView
            Dim gvLayout As GridView

            ' Both the control and its view come from the same visibility test, so they always
            ' belong to the same mode.
            If dgSimple.Visible = True Then
                dgLayout = dgSimple
            Else
                dgLayout = dgComplex
            End If

            If dgSimple.Visible = True Then
                gvLayout = gvSimple
            Else
                gvLayout = gvComplex
            End If

            Dim strReportDate As String = ""
            Dim strFilterInfo As String = ""
            Dim rowColSelected As Integer = 1


            'get list of columns in mcl order
            Dim colsToSort As New List(Of DevExpress.XtraGrid.Columns.GridColumn)

            ' Only visible columns are kept, and the column named colPrint is always left out of
            ' the export.
            For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvLayout.Columns

                'Check to see if the user wants to cancel the load...

                If (bLoadCancelled = True) Then Exit Sub

                If gc.Visible = True And gc.Name <> "colPrint" Then
                    colsToSort.Add(gc)
                End If
            Next

            'do the actual sort    
            Dim sortRef As DXDisplayColumnSorter = New DXDisplayColumnSorter(gvLayout)
            ' The order of colsToSort after this sort is the left-to-right column order on the
            ' worksheet.
            colsToSort.Sort(sortRef)

            'Figure out whether or not to include a date in the report...

            If vs.ReportShowDate = True Then
                strReportDate = "Date:  " & Now.ToShortDateString
            End If

            If vs.ReportShowFilters = True Then
                strFilterInfo = GetFilterInfo()
            End If

            'Make sure there is no trailing comma on the filters...

            If strFilterInfo.Trim.EndsWith(",") = True Then
                ' Only one trailing comma is removed, so "A, B," becomes "A, B".
                strFilterInfo = strFilterInfo.Trim.Substring(0, strFilterInfo.Trim.Length - 1).Trim
            End If


            'Make sure that the report title is correct...

            If vs.ReportShowTitle = True And vs.ReportTitle = "" Then
                ' This writes into vs, so the default title stays in the settings object after the
                ' report.
                vs.ReportTitle = "Delinquency Report"
            End If

            ' Print to excel

            XL = New Microsoft.Office.Interop.Excel.Application()
            Dim re As Microsoft.Office.Interop.Excel.Worksheet
            re = XL.Workbooks.Add.Worksheets(1)

            ' Cells takes the row first, so col_cnt counts worksheet rows and row_cnt counts
            ' worksheet columns.
            Dim row_cnt As Integer = 1
            Dim col_cnt As Integer = 1

            If vs.ReportLandscape = True Then
                re.PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape
            End If

            If vs.ReportShowTitle = True Then
                re.Cells(col_cnt, 1).Value = vs.ReportTitle
                re.Cells(col_cnt, 1).Font.Size = 18
                re.Cells(col_cnt, 1).Font.Underline = True
                col_cnt += 1
            End If

            If vs.ReportShowDate = True Then
                ' The leading apostrophe makes Excel store the text as typed instead of converting
                ' it.
                re.Cells(col_cnt, 1).Value = "'" & strReportDate
                col_cnt += 1
            End If

            If vs.ReportShowCount = True Then
                re.Cells(col_cnt, 1).Value = "'" & "Record Count:  " & CStr(gvLayout.RowCount)
                col_cnt += 1
            End If

            Dim hLeft(gvLayout.Columns.Count - 1) As Single

            If vs.ReportShowFilters = True Then
                re.Cells(col_cnt, 1).Value = "'" & strFilterInfo
                ' With title, date, count and filters all shown, they fill rows 1–4, row 5 stays
                ' blank and the headers go on row 6. With none shown, row 1 stays blank and the
                ' headers go on row 2.
                col_cnt += 2
            Else
                col_cnt += 1
            End If

            ' Column 1 is a narrow margin, which is why startRow, the first data column, is 2.
            re.Columns(1).ColumnWidth = 0.75

            ' Remembers the header row so that cell can be selected once the sheet is done.
            rowColSelected = col_cnt

            ' The first data row is the row just below the headers.
            Dim startHeaders As Integer = col_cnt + 1

            Dim startRow As Integer = row_cnt + 1

            row_cnt = row_cnt + 1

            Dim rowHeaderColor As Integer

            For Each gc As DevExpress.XtraGrid.Columns.GridColumn In colsToSort
                If gc.Visible = True Then
                    re.Cells(col_cnt, row_cnt).Value = gc.FieldName
                    re.Cells(col_cnt, row_cnt).Font.Color = 13434879
                    re.Cells(col_cnt, row_cnt).Font.Bold = True
                    row_cnt = row_cnt + 1
                End If
            Next

            ' The last column that holds a header. For example, five exported columns occupy sheet
            ' columns 2 through 6, so this is 6.
            rowHeaderColor = row_cnt - 1

            re.Range(re.Cells(col_cnt, startRow), re.Cells(col_cnt, rowHeaderColor)).Interior.Color = System.Drawing.Color.DarkSeaGreen.ToArgb
            re.Range(re.Cells(col_cnt, startRow), re.Cells(col_cnt, rowHeaderColor)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
            re.Range(re.Cells(col_cnt, startRow), re.Cells(col_cnt, rowHeaderColor)).Borders.LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            re.Range(re.Cells(col_cnt, startRow), re.Cells(col_cnt, rowHeaderColor)).Borders.Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin

            Dim iProgress As Integer = 0

            For i1 As Integer = 0 To gvLayout.RowCount - 1
                'Check to see if the user wants to cancel the load...
                If (bLoadCancelled = True) Then Exit Sub

                iProgress += 1
                ' VB's / gives a fractional result that becomes an Integer here. Row 1 of 3 gives
                ' 33.3, reported as 33. An empty grid never enters the loop, so RowCount is never
                ' a zero divisor.
                bwReport.ReportProgress((iProgress * 100) / gvLayout.RowCount, "Generating Excel Report (row " & CStr(iProgress) & " of " & CStr(gvLayout.RowCount) & ")")

                col_cnt = col_cnt + 1

                For l As Integer = 1 To colsToSort.Count
                    ' Loop index l is 1-based. colsToSort is read at l - 1, and the value is
                    ' written to sheet column l + 1 to skip the margin. Every value is stored as
                    ' text.
                    re.Cells(col_cnt, l + 1).Value = ("'" & gvLayout.GetRow(i1)(colsToSort(l - 1).FieldName))
                Next
            Next

            Dim rowEndCount As Integer = col_cnt

            ' Borders cover only the data block, from the first data row to the last row written,
            ' across the header columns. The header row got its own borders above.
            re.Range(re.Cells(startHeaders, startRow), re.Cells(rowEndCount, rowHeaderColor)).Borders.LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            re.Range(re.Cells(startHeaders, startRow), re.Cells(rowEndCount, rowHeaderColor)).Borders.Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin

            For i1 As Integer = startRow To rowHeaderColor
                re.Columns(i1).EntireColumn.AutoFit()
            Next

            ' Selects the margin cell on the header row, so Excel opens with that row in view.
            re.Cells(rowColSelected, 1).Select()

            'report progress back to control
            bwReport.ReportProgress(100, "Launching Microsoft Excel.")

            XL.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
            XL.Visible = True

            re = Nothing
            ' Clearing XL here is what stops Finally from quitting Excel after it has been shown
            ' to the user.
            XL = Nothing
            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()

        Catch ex As Exception
            Logger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' The rethrow lets bwReport_DoWork log the fault as well.
            Throw

        Finally
            sw.Stop()
            Logger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
            If XL IsNot Nothing Then
                ' Turning alerts off lets Quit close the unsaved workbook without prompting.
                XL.DisplayAlerts = False
                XL.Quit()
                XL = Nothing
            End If

        End Try

    End Sub

    Public Delegate Sub SetDGDatasource_Delegate(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal ds As System.Data.DataTable)
    Public Delegate Sub DEL_SetDGDataSource(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal arAllColumns As ArrayList)
    Public Delegate Sub UpdateProgressBar(ByVal value As Integer)
    Public Delegate Sub UpdateStatusBarText(ByVal value As String)
    Public Delegate Sub UpdateStatusBar2Text(ByVal value As String)
    Public Delegate Function GetDG_Delegate(ByVal dg As DevExpress.XtraGrid.GridControl) As DevExpress.XtraGrid.GridControl
    Public Delegate Function GetDGVisible_Delegate(ByVal dg As DevExpress.XtraGrid.GridControl) As Boolean
    Public Delegate Sub AddDGRow_Delegate(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal obj As Object(), ByVal oTag As Object)
    Public Delegate Sub ClearDGRows_Delegate(ByVal dg As DevExpress.XtraGrid.GridControl)

    Private Sub bwReport_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwReport.RunWorkerCompleted

        Logger.EnterIgnoreMissingClientData(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sender, e})

        Dim sw As New System.Diagnostics.Stopwatch
        sw.Start()

        Try
            ' The status form is closed on every completion, whether the report finished, was
            ' cancelled or faulted.
            fStatus.Close()

        Catch ex As Exception
            Logger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            Logger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Sub

    Private Sub bwReport_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwReport.DoWork

        Logger.EnterIgnoreMissingClientData(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sender, e})

        Dim sw As New System.Diagnostics.Stopwatch
        sw.Start()

        Try
            ' Runs the whole export on the worker. Per BackgroundWorker behaviour, an exception
            ' rethrown here reaches RunWorkerCompleted as e.Error instead of crashing the form.
            PrintReport()

        Catch ex As Exception
            Logger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            Logger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Sub

    Private Sub bbiSwitchView_Click(sender As Object, e As System.EventArgs) Handles bbiSwitchView.ItemClick
        Logger.EnterIgnoreMissingClientData(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sender, e})

        Dim sw As New System.Diagnostics.Stopwatch
        sw.Start()

        Try
            bbiSwitchView.Hint = ""
            Try
                ' Any error in this block is logged and discarded by the Catch below, so the outer
                ' handler only logs failures outside it.
                If dgSimple.Visible = False Then
                    ' The caption always names the view the next click will switch to.
                    bbiSwitchView.Caption = "Switch to Complex View"
                    dgSimple.Visible = True
                    dgComplex.Visible = False
                    vs.SimpleView = True
                    If mDS IsNot Nothing Then
                        ' The simple grid binds table D alone, so the master-detail relation is
                        ' removed before binding.
                        mDS.Relations.Clear()   'this is to remove the relation between the master and detail views
                    End If
                    If mDS Is Nothing Then
                        ' With no data set loaded yet, the reload fetches data. Otherwise table D
                        ' is bound only if the simple grid has no source yet.
                        bbiReload.PerformClick()
                    Else
                        If dgSimple.DataSource Is Nothing Then
                            dgSimple.DataSource = mDS.Tables("D")
                        End If
                    End If
                    lblViewType.Text = "Simple View"
                Else
                    bbiSwitchView.Caption = "Switch to Simple View"
                    dgSimple.Visible = False
                    dgComplex.Visible = True
                    vs.SimpleView = False
                    ' The complex view always reloads, since a switch to simple view clears the
                    ' relations it needs.
                    bbiReload.PerformClick()
                    lblViewType.Text = "Complex View"
                End If
                ' Persists the chosen view, which is also what PrintReport's visibility test
                ' follows.
                vs.Save()
            Catch ex As Exception
                Logger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            End Try


        Catch ex As Exception
            Logger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            Logger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Sub

    Private Sub tsbDelinquencyLog_Click(sender As System.Object, e As System.EventArgs)


        Logger.EnterIgnoreMissingClientData(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sender, e})

        Dim sw As New System.Diagnostics.Stopwatch
        sw.Start()

        Try

        Catch ex As Exception
            Logger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            Logger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Sub


    Private Sub gvComplex_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gvComplex.SelectionChanged

        Logger.EnterIgnoreMissingClientData(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sender, e})

        Dim sw As New System.Diagnostics.Stopwatch
        sw.Start()

        Try
            ' The Edit item follows the complex view's selection only; selecting rows in the
            ' simple grid does not change it here.
            If gvComplex.SelectedRowsCount > 0 Then
                bbiEdit.Enabled = True
            Else
                bbiEdit.Enabled = False
            End If

        Catch ex As Exception
            Logger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            Logger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Sub

#Region "Help"
    Private Sub pbDelViewerHelp_Click(sender As Object, e As EventArgs) Handles pbDelViewerHelp.Click
        Logger.EnterIgnoreMissingClientData(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", New Object() {sender, e})

        Dim sw As New System.Diagnostics.Stopwatch
        sw.Start()

        Try
            ' Shows the help tooltip tied to the clicked picture box.
            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            Logger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            Logger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try


    End Sub
#End Region

End Class
