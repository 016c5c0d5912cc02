' Event handlers for the violation viewer's main grid and its background workers. The custom sort
' handler orders four columns itself: lot and unit numbers through companion sort columns,
' addresses split into number, direction and name, a date string, and a drive order integer.
' Column layout changes are copied into vs.DisplayColumns and saved. Data loading runs LoadData on
' the bwLoad worker, and its completion closes the status form and reports any error. Cancelling
' from either status form re-enables the top parent and requests cancellation on any busy worker.
' Every handler logs entry and elapsed time, and logs then rethrows faults.
Imports Caliber.Common_Objects
Imports System.Net.Mail
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports System.Text.RegularExpressions
Imports System.Threading
Imports APClasses
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraBars
Imports CaliberPrinting
Imports System.Reflection
Imports AlmeVo

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Class Variables"

#End Region

    ''' <summary>
    ''' Only the four field names below are handled here. Any other column leaves e.Handled False,
    ''' so the grid falls back to its default ordering. Each handled case returns -1, 0 or 1 for
    ''' ascending order, and the grid reverses it for descending.
    ''' </summary>
    Private Sub gvMain_CustomColumnSort(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnSortEventArgs) Handles gvMain.CustomColumnSort
        ' All handlers share this pattern: Enter on entry, Fault and rethrow on exception, and
        ' elapsed milliseconds logged in Finally. The last Enter argument is True only in
        ' bwLoad_DoWork.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As String = ""
            Select Case e.Column.FieldName
                Case "LotNumber", "UnitNumber"
                    ' Sorts on the companion "LotNumberSort" or "UnitNumberSort" column of the
                    ' row, not the displayed value. The grid reverses the result for descending order.
                    ds = e.Column.FieldName & "Sort"
                    e.Result = String.Compare(CType(CType(e.RowObject1, DataRowView).Row(ds), String),
                                             CType(CType(e.RowObject2, DataRowView).Row(ds), String))
                    e.Handled = True
                Case "Address"
                    ds = e.Column.FieldName
                    Dim iResult, iStreetNum1, iStreetNum2 As Integer
                    ' The starting value -2 never reaches e.Result, because exactly one of the
                    ' greater, less or equal checks below always replaces it.
                    iResult = -2
                    iStreetNum1 = 0
                    Dim sStreetName1, sStreetName2 As String
                    Dim sStreetDir1, sStreetDir2 As String
                    sStreetName1 = ""
                    sStreetDir1 = ""
                    iStreetNum2 = 0
                    sStreetName2 = ""
                    sStreetDir2 = ""
                    Dim cr As Match
                    Dim sAdd1, sAdd2 As String
                    sAdd1 = ""
                    sAdd2 = ""
                    sAdd1 = CType(CType(e.RowObject1, DataRowView).Row(ds), String)
                    sAdd2 = CType(CType(e.RowObject2, DataRowView).Row(ds), String)
                    ' The pattern takes the leading digits, then a lazily matched word as Dir,
                    ' then the rest as StreetName. For "123 N Main St" this gives 123, "N" and
                    ' "Main St". For "123 Main St" it gives 123, "Main" and "St".
                    cr = Regex.Match(sAdd1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                    ' Captures.Count is 0 when nothing matched. A pattern without a Dir group
                    ' leaves Groups("Dir").Value empty, and an unmatched result leaves every group
                    ' value empty.
                    If cr.Captures.Count = 0 And sAdd1 <> "" Then
                        cr = Regex.Match(sAdd1, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
                    End If
                    iStreetNum1 = xNullFunctions.iNull(cr.Groups("StreetNum").Value, 0, True)
                    sStreetDir1 = cr.Groups("Dir").Value
                    sStreetName1 = cr.Groups("StreetName").Value
                    ' A word counts as a direction only if, trimmed and lowercased, it is in this
                    ' list. Anything else goes back in front of the name: "123 Main St" gives Dir
                    ' "Main", which becomes name "Main St" with Dir "". The direction is never
                    ' used in the comparison below, so "123 N Main St" and "456 Main St" share the
                    ' street name "Main St".
                    Select Case sStreetDir1.Trim.ToLower
                        Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        Case Else
                            sStreetName1 = sStreetDir1 & " " & sStreetName1
                            sStreetDir1 = ""
                    End Select
                    ' With no match, Dir is empty and the name becomes " ". Trimming turns it into
                    ' "", so unparsed addresses sort together by name.
                    sStreetName1 = sStreetName1.Trim

                    cr = Regex.Match(sAdd2, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                    If cr.Captures.Count = 0 And sAdd2 <> "" Then
                        cr = Regex.Match(sAdd2, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
                    End If
                    iStreetNum2 = xNullFunctions.iNull(cr.Groups("StreetNum").Value, 0, True)
                    sStreetDir2 = cr.Groups("Dir").Value
                    sStreetName2 = cr.Groups("StreetName").Value

                    Select Case sStreetDir2.Trim.ToLower
                        Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        Case Else
                            sStreetName2 = sStreetDir2 & " " & sStreetName2
                            sStreetDir2 = ""
                    End Select
                    sStreetName2 = sStreetName2.Trim
                    ' vs.SortByStreetName picks the primary key. Take "10 Elm St" against "5 Oak
                    ' Ave". By name, Elm is before Oak, so the result is -1. By number, 10 is
                    ' greater than 5, so the result is 1. The > and < operators follow the file's
                    ' Option Compare setting, while the number-first branch breaks ties with
                    ' culture-aware String.Compare.
                    If vs.SortByStreetName Then
                        If sStreetName1 > sStreetName2 Then iResult = 1
                        If sStreetName1 < sStreetName2 Then iResult = -1
                        If sStreetName1 = sStreetName2 Then
                            If iStreetNum1 > iStreetNum2 Then iResult = 1
                            If iStreetNum1 < iStreetNum2 Then iResult = -1
                            If iStreetNum1 = iStreetNum2 Then iResult = 0
                        End If
                    Else
                        If iStreetNum1 > iStreetNum2 Then iResult = 1
                        If iStreetNum1 < iStreetNum2 Then iResult = -1
                        If iStreetNum1 = iStreetNum2 Then iResult = String.Compare(sStreetName1, sStreetName2)
                    End If
                    e.Result = iResult
                    e.Handled = True
                Case "NextActionDateString"
                    ds = e.Column.FieldName
                    Dim iResult As Integer

                    Try
                        Dim d1, d2 As Date
                        ' Both values are converted with CDate after dNull is given a default of
                        ' 0. If reading or converting either value throws, the Catch makes the
                        ' pair compare as equal.
                        d1 = CDate(xNullFunctions.dNull(CType(e.RowObject1, DataRowView).Row(ds), 0, True))
                        d2 = CDate(xNullFunctions.dNull(CType(e.RowObject2, DataRowView).Row(ds), 0, True))
                        iResult = 0
                        If d1 > d2 Then iResult = 1
                        If d1 < d2 Then iResult = -1
                        If d1 = d2 Then iResult = 0
                        e.Result = iResult
                    Catch ex As Exception
                        e.Result = 0
                    End Try
                    e.Handled = True
                Case "DriveOrder"
                    ds = e.Column.FieldName
                    Dim iResult As Integer
                    Try

                        Dim i1, i2 As Integer
                        ' Same three-way comparison as the date case, using integers read through
                        ' iNull with a default of 0. A failed conversion makes the pair compare as
                        ' equal.
                        i1 = CInt(xNullFunctions.iNull(CType(e.RowObject1, DataRowView).Row(ds), 0, True))
                        i2 = CInt(xNullFunctions.iNull(CType(e.RowObject2, DataRowView).Row(ds), 0, True))
                        iResult = 0
                        If i1 > i2 Then iResult = 1
                        If i1 < i2 Then iResult = -1
                        If i1 = i2 Then iResult = 0
                        e.Result = iResult
                    Catch ex As Exception
                        e.Result = 0
                    End Try
                    e.Handled = True

            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Handles both ColumnChanged and ColumnPositionChanged. The saved list is rebuilt from
    ''' VisibleColumns, so it keeps only visible columns, in their on-screen order.
    ''' </summary>
    Private Sub gvMain_ColumnPositionChanged(sender As Object, e As EventArgs) Handles gvMain.ColumnChanged, gvMain.ColumnPositionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Clearing first keeps each field name listed once and drops columns that were hidden
            ' since the last save.
            vs.DisplayColumns.Clear()
            For Each c As GridColumn In gvMain.VisibleColumns
                vs.DisplayColumns.Add(c.FieldName)
            Next
            vs.Save()

            ' Best-fit adjustment is skipped while bIsLoading is set. The column list is still
            ' saved in that case.
            If Not bIsLoading Then AdjustColumnBestFit()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    Private Sub gcMain_DataSourceChanged(sender As Object, e As EventArgs) Handles gcMain.DataSourceChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Column headers are shown only while a data source is bound, so an empty grid shows
            ' no header row.
            gvMain.OptionsView.ShowColumnHeaders = (gcMain.DataSource IsNot Nothing)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

#Region "Data loading"

    ''' <summary>
    ''' Runs on the worker thread. An exception rethrown here is caught by BackgroundWorker and
    ''' handed to RunWorkerCompleted as e.Error, not raised on the UI thread.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadData()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The status form is closed before the error check, so it closes whether loading
            ' succeeded, failed or was cancelled.
            fStatus.Close()
            If e.Error IsNot Nothing Then
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), e.Error)
                DevExpress.XtraEditors.XtraMessageBox.Show("The data could not be loaded." & vbCrLf & vbCrLf & e.Error.Message, "Violation Viewer", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shared by the simple and the complex status forms, so cancelling from either one stops every
    ''' busy worker.
    ''' </summary>
    Private Sub fStatus_UserCancelled() Handles fStatus.UserCancelled, fStatusComplex.UserCancelled
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' If no parent was specified, this is Nothing
            If mTopParent IsNot Nothing Then mTopParent.Enabled = True
            bLoadCancelled = True
            ' CancelAsync only sets CancellationPending. The worker stops only when its own work
            ' checks that flag. The IsBusy guard avoids requesting cancellation of an idle worker.
            If bwLoad IsNot Nothing AndAlso bwLoad.IsBusy Then bwLoad.CancelAsync()
            If bwPrepPrinting IsNot Nothing Then
                If bwPrepPrinting.IsBusy Then
                    bwPrepPrinting.CancelAsync()
                    ' Printing preparation also cancels cppe directly through CancelOperation, as
                    ' well as its worker.
                    cppe.CancelOperation()
                End If
                ' fStatusComplex is closed whenever bwPrepPrinting exists, even when that worker
                ' is not running.
                fStatusComplex.Close()
            End If

            If bwReport IsNot Nothing AndAlso bwReport.IsBusy Then bwReport.CancelAsync()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' RunReportWeb runs on the bwLog worker thread, so any progress text it reports reaches the
    ''' status form through ProgressChanged.
    ''' </summary>
    Private Sub bwLog_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLog.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Me.RunReportWeb()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    Private Sub bwLog_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLog.ProgressChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' ProgressChanged is raised on the thread that started the worker, which lets the
            ' label be set here. A Nothing UserState leaves only the "Please wait..." line after
            ' the blank lines.
            Me.fStatus.lblMessage.Text = e.UserState & vbCrLf & vbCrLf & "Please wait..."
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

End Class
