' Provides the main grid behaviour for the architectural viewer: custom ordering for lot, unit,
' address and next-action-date columns, button refresh when focus or selection moves, saving the
' visible column order into the settings object vs, showing headers only while data is bound, and
' a header click that toggles the print flag on every row. The background worker's DoWork runs
' LoadData off the UI thread. Each handler shares one shape: log entry, time with a Stopwatch, log
' and rethrow any fault, and log elapsed milliseconds in Finally. The form-level fields
' bIsLoading, bAllChecked and CheckStatus are read or written here.
Imports Alerts
Imports APClasses
Imports Caliber.Base
Imports CommonClasses
Imports CommonObjects
Imports Constants
Imports ControlsLib
Imports DevExpress.Data
Imports DevExpress.XtraCharts.Printing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraPrinting
Imports AlmeVo
Imports Serilog
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Text.RegularExpressions

Partial Public Class frmDXArchitecturalViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Grid Gear"
    ''' <summary>
    ''' Supplies its own comparison only for LotNumber, UnitNumber, Address and
    ''' NextActionDateString; for any other column Handled stays False and the grid falls back to
    ''' its default ordering. Each handled branch sets e.Result to -1, 0 or 1 (or the sign of
    ''' String.Compare) for row 1 against row 2.
    ''' </summary>
    Private Sub gvMain_CustomColumnSort(sender As Object, e As CustomColumnSortEventArgs) Handles gvMain.CustomColumnSort
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
        Dim sFldName As String
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            sFldName = ""
            Select Case e.Column.FieldName
                Case "LotNumber", "UnitNumber"
                    ' Lot and unit values are ordered by a companion column named with a Sort
                    ' suffix, so LotNumber compares LotNumberSort rather than the displayed text.
                    sFldName = e.Column.FieldName & "Sort"
                    ' The result is given in ascending terms and the grid reverses it for
                    ' Descending, as with the Address branch below.
                    e.Result = String.Compare(CType(e.RowObject1, DataRowView).Row(sFldName), CType(e.RowObject2, DataRowView).Row(sFldName))
                    e.Handled = True
                    Exit Sub
                Case "Address"
                    sFldName = e.Column.FieldName

                    Dim i2Result As Integer = -2
                    Dim i2StreetNum As Integer = 0
                    Dim s1StreetName As String = ""
                    Dim s1StreetDir As String = ""
                    Dim i1StreetNumSort As Integer = 0
                    Dim s1StreetNameSort As String = ""
                    Dim s1StreetDirSort As String = ""
                    Dim sFullStreet As String = ""
                    Dim sFullStreetSort As String = ""

                    sFullStreet = DirectCast(e.RowObject1, DataRowView).Row(sFldName).ToString()
                    sFullStreetSort = DirectCast(e.RowObject2, DataRowView).Row(sFldName).ToString()

                    ' Splits the address into number, an optional middle token and the rest; for
                    ' "123 N Main St" this yields StreetNum 123, Dir "N", StreetName "Main St",
                    ' and for "123 Main" Dir is empty.
                    Dim streetMatch As System.Text.RegularExpressions.Match = Regex.Match(sFullStreet, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                    ' The simpler pattern is tried only when the first one fails on a non-empty
                    ' address; an empty address matches neither, leaving every group value empty.
                    If streetMatch.Captures.Count = 0 And sFullStreet <> "" Then
                        streetMatch = Regex.Match(sFullStreet, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
                    End If

                    ' An empty or missing number goes through iNull with 0 as its fallback
                    ' argument, so unparsed addresses sort as street number 0.
                    i2StreetNum = xNullFunctions.iNull(streetMatch.Groups!StreetNum.Value, 0, True)
                    s1StreetDir = streetMatch.Groups!Dir.Value
                    s1StreetName = streetMatch.Groups!StreetName.Value

                    ' Only a recognised compass token stays as the direction; anything else is
                    ' folded back into the name, so "123 Oak Street" gives Dir "" and StreetName
                    ' "Oak Street". The direction itself takes no part in the comparison below.
                    Select Case s1StreetDir.Trim.ToLower()
                        Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        Case Else
                            s1StreetName = s1StreetDir & " " & s1StreetName
                            s1StreetDir = ""
                    End Select

                    s1StreetName = s1StreetName.Trim

                    ' Same parsing as above, applied to the second row so both sides are
                    ' normalised identically before comparing.
                    streetMatch = Regex.Match(sFullStreetSort, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
                    If streetMatch.Captures.Count = 0 And sFullStreetSort <> "" Then
                        streetMatch = Regex.Match(sFullStreetSort, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
                    End If

                    i1StreetNumSort = xNullFunctions.iNull(streetMatch.Groups!StreetNum.Value, 0, True)
                    s1StreetDirSort = streetMatch.Groups!Dir.Value
                    s1StreetNameSort = streetMatch.Groups!StreetName.Value

                    Select Case s1StreetDirSort.Trim.ToLower()
                        Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        Case Else
                            s1StreetNameSort = s1StreetDirSort & " " & s1StreetNameSort
                            s1StreetDirSort = ""
                    End Select

                    s1StreetNameSort = s1StreetNameSort.Trim
                    ' Street-name-first mode groups by name, then orders numerically within a
                    ' name: "20 Elm" comes before "5 Oak", and "5 Oak" before "12 Oak".
                    If vs.SortByStreetName Then
                        If s1StreetName > s1StreetNameSort Then
                            i2Result = 1
                        ElseIf s1StreetName < s1StreetNameSort Then
                            i2Result = -1
                        Else
                            If (i2StreetNum > i1StreetNumSort) Then
                                i2Result = 1
                            ElseIf (i2StreetNum < i1StreetNumSort) Then
                                i2Result = -1
                            Else
                                i2Result = 0
                            End If
                        End If
                    Else
                        ' Number-first mode compares street numbers as integers, so "9 Elm"
                        ' precedes "10 Elm" where a plain text compare would put "10" first; equal
                        ' numbers are then ordered by name.
                        If (i2StreetNum > i1StreetNumSort) Then
                            i2Result = 1
                        ElseIf (i2StreetNum < i1StreetNumSort) Then
                            i2Result = -1
                        Else
                            i2Result = String.Compare(s1StreetName, s1StreetNameSort)
                        End If
                    End If

                    e.Result = i2Result
                    e.Handled = True
                    Exit Sub

                ' No action here, so this case falls out of the Select into the date comparison
                ' below.
                Case "NextActionDateString"

                ' Leaving without setting Handled hands the column back to the grid's built-in
                ' sort.
                Case Else
                    Exit Sub
            End Select
            sFldName = e.Column.FieldName
            Try
                ' Both cells are converted to Date through dNull with 0 as its fallback argument
                ' and compared chronologically rather than as the text the column name suggests.
                Dim dValOne As Date = xNullFunctions.dNull((CType(e.RowObject1, DataRowView).Row(sFldName)), 0, True)
                Dim dValTwo As Date = xNullFunctions.dNull((CType(e.RowObject2, DataRowView).Row(sFldName)), 0, True)

                Dim i3Result As Integer = 0
                If dValOne > dValTwo Then
                    i3Result = 1
                ElseIf dValOne < dValTwo Then
                    i3Result = -1
                Else
                    i3Result = 0
                End If
                e.Result = i3Result
            Catch ex As Exception
                ' Any conversion failure makes the pair compare as equal instead of aborting the
                ' sort.
                e.Result = 0
            End Try
            e.Handled = True
            Exit Sub
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Any change of focused row re-evaluates which buttons are enabled, since their state depends
    ''' on the current row.
    ''' </summary>
    Private Sub gvMain_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            EnableDisableButtons()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Selection changes re-evaluate buttons as well, covering multi-row selections that do not
    ''' move focus.
    ''' </summary>
    Private Sub gvMain_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gvMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            EnableDisableButtons()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Handles both column-change and column-move events so the saved layout tracks any
    ''' visible-column change.
    ''' </summary>
    Private Sub gvMain_ColumnPositionChanged(sender As Object, e As EventArgs) Handles gvMain.ColumnChanged,
                                                                                                gvMain.ColumnPositionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The list is rebuilt from scratch in on-screen order, so hidden columns drop out and
            ' the stored order matches what the user sees.
            vs.DisplayColumns.Clear()
            For Each col As GridColumn In gvMain.VisibleColumns
                vs.DisplayColumns.Add(col.FieldName)
            Next
            vs.Save()

            ' Best-fit is skipped while bIsLoading is set, so columns are only resized after
            ' loading has finished.
            If Not bIsLoading Then AdjustColumnBestFit()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    Private Sub gcMain_DataSourceChanged(sender As Object, e As EventArgs) Handles gcMain.DataSourceChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Headers are hidden while no data source is bound, so an empty grid shows no column
            ' captions.
            gvMain.OptionsView.ShowColumnHeaders = gcMain.DataSource IsNot Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    Private Sub gvMain_MouseDown(sender As Object, e As MouseEventArgs) Handles gvMain.MouseDown
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ghi As GridHitInfo = gvMain.CalcHitInfo(e.Location)
            If e.Button = MouseButtons.Left Then

                ' Only a left click on the header of the colPrint column acts; clicks on cells or
                ' other headers fall through.
                If ghi.InColumnPanel AndAlso ghi.Column IsNot Nothing AndAlso ghi.Column.FieldName = "colPrint" Then
                    Me.Cursor = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor paint before the row loop starts.
                    Application.DoEvents()
                    ' Outside bulk print mode no rows change, but the tooltip below is still
                    ' refreshed from CheckStatus.
                    If vs.BulkPrintMode Then
                        ' bAllChecked persists between clicks, so each header click alternates
                        ' between clearing and checking all rows, and CheckStatus holds the
                        ' caption for the next action.
                        If bAllChecked Then
                            'clear all
                            bAllChecked = False
                            CheckStatus = "Check All"
                            ' Only rows currently in the view, from 0 to RowCount - 1, are
                            ' touched; rows hidden by a filter keep their flag.
                            For i As Integer = 0 To gvMain.RowCount - 1 Step 1
                                CType(gvMain.GetRow(i), DataRowView).Row("colPrint") = False
                            Next
                        Else
                            'check all
                            bAllChecked = True
                            CheckStatus = "Uncheck All"
                            For i As Integer = 0 To gvMain.RowCount - 1 Step 1
                                Dim row As DataRow = CType(gvMain.GetRow(i), DataRowView).Row
                                Dim bPrint As Boolean = True
                                ' A row whose canprint value reads as False is left unchecked; if
                                ' reading it throws, the error is swallowed and bPrint stays True,
                                ' so the row is checked.
                                Try
                                    If Not xNullFunctions.bNull(row!canprint, 0, True) Then bPrint = False
                                Catch ex As Exception

                                End Try
                                row!colPrint = bPrint
                            Next
                        End If
                    End If
                    ' The header tooltip shows the action the next click will perform.
                    ghi.Column.ToolTip = CheckStatus
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs on the BackgroundWorker thread; a rethrown exception is delivered to the worker's
    ''' completion handler through its Error property instead of reaching the UI thread directly.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Architectural Viewer", New Object() {sender, e}, True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            LoadData()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, swTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub


End Class
