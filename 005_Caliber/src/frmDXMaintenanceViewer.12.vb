' Event handlers for a grid-based maintenance viewer control. They cover custom sorting for
' lot/unit numbers, street addresses and a deadline date, saving the visible column order into the
' settings object vs, showing headers only when data is bound, and background-worker loading,
' reporting and cancellation driven by the status form fStatus. Every handler wraps its work in
' the same pattern: MethodTimeLogger.Enter, a Stopwatch, Fault plus rethrow on error, and the
' elapsed time logged in Finally. Because that logging sits in Finally, it also runs when an Exit
' Sub leaves early. The handlers share vs, bIsLoading, bLoadCancelled, sortDirection, fStatus and
' the workers bwLoad, bwPrepPrinting, bwReport and bwLog.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports CaliberData.Entity
Imports Common_Objects
Imports DevExpress.XtraGrid.Columns
Imports AlmeVo
Imports Serilog

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Declarations "

#End Region

    ''' <summary>
    ''' Sorts only LotNumber, UnitNumber, UnitAddress and DeadlineDateString itself. For any other
    ''' column it exits with e.Handled still False, so the grid applies its default comparison.
    ''' </summary>
    Private Sub gvMain_CustomColumnSort(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnSortEventArgs) Handles gvMain.CustomColumnSort

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Maintenance Viewer",
        New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim sortColumn As String = ""

            Select Case e.Column.FieldName
                Case "LotNumber", "UnitNumber"
                    sortColumn = e.Column.FieldName & "Sort"

                    ' Lot and unit numbers are compared through their companion "...Sort" columns,
                    ' so the row's table must contain LotNumberSort and UnitNumberSort. The grid
                    ' reverses the result for descending order.
                    e.Result = String.Compare(CStr(CType(e.RowObject1, DataRowView).Row(sortColumn)), CStr(CType(e.RowObject2, DataRowView).Row(sortColumn)))

                    'We're done sorting this way
                    e.Handled = True

                    Exit Sub
                Case "UnitAddress"

                    ' Each address is split into a street number, an optional direction and a
                    ' street name, and the two rows are then compared on those parts rather than
                    ' on the raw text.
                    sortColumn = e.Column.FieldName

                    Dim iResult As Integer = -2
                    Dim iStreetNum1 As Integer = 0
                    Dim sStreetDir1 As String = ""
                    Dim sStreetName1 As String = ""
                    Dim iStreetNum2 As Integer = 0
                    Dim sStreetDir2 As String = ""
                    Dim sStreetName2 As String = ""

                    Dim sAddress1 As String = ""
                    Dim sAddress2 As String = ""

                    sAddress1 = CType(e.RowObject1, DataRowView).Row.Item(sortColumn)
                    sAddress2 = CType(e.RowObject2, DataRowView).Row.Item(sortColumn)

                    ' Digits, optional spaces, a shortest-possible Dir token, a space, then the
                    ' rest as StreetName. For "123 N Main St" this gives 123, "N" and "Main St".
                    ' For "123 Main St" it gives 123, "Main" and "St", because Dir must be
                    ' followed by a space.
                    Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(sAddress1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")

                    'No match means we have a proper address so find one without a direction
                    If m.Captures.Count = 0 And sAddress1 <> "" Then
                        ' The fallback pattern has no Dir group. Regex returns an unsuccessful
                        ' group with an empty Value for an unknown group name, so sStreetDir1
                        ' becomes empty rather than failing.
                        m = System.Text.RegularExpressions.Regex.Match(sAddress1, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
                    End If

                    ' A group that did not match has an empty Value, which is passed to
                    ' xNullFunctions.iNull with 0 as its fallback argument.
                    iStreetNum1 = xNullFunctions.iNull(CType(m.Groups("StreetNum").Value, Object), 0, True)
                    sStreetDir1 = m.Groups("Dir").Value
                    sStreetName1 = m.Groups("StreetName").Value

                    'If the dir field was found and it is not a valid dir then it belongs to the streetname field
                    'If it is a valid dir then do nothing
                    Select Case sStreetDir1.Trim.ToLower
                        Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        Case Else
                            ' Continuing "123 Main St": Dir "Main" is not a direction, so the name
                            ' becomes "Main St" and the direction is cleared. When Dir is empty
                            ' this still prepends a single space.
                            sStreetName1 = sStreetDir1 & " " & sStreetName1
                            sStreetDir1 = ""
                    End Select
                    ' Trimming removes the leading space left when an empty Dir was prepended to
                    ' the name.
                    sStreetName1 = sStreetName1.Trim

                    ' The same parsing and direction check is repeated for the second row's
                    ' address.
                    m = System.Text.RegularExpressions.Regex.Match(sAddress2, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")

                    'No match means we have a proper address so find one without a direction
                    If m.Captures.Count = 0 And sAddress2 <> "" Then
                        m = System.Text.RegularExpressions.Regex.Match(sAddress2, "(?<StreetNum>\d+) (?<StreetName>.+)\b")
                    End If

                    iStreetNum2 = xNullFunctions.iNull(CType(m.Groups("StreetNum").Value, Object), 0, True)
                    sStreetDir2 = m.Groups("Dir").Value
                    sStreetName2 = m.Groups("StreetName").Value

                    'If the dir field was found and it is not a valid dir then it belongs to the streetname field
                    'If it is a valid dir then do nothing
                    Select Case sStreetDir2.Trim.ToLower
                        Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                        Case Else
                            sStreetName2 = sStreetDir2 & " " & sStreetName2
                            sStreetDir2 = ""
                    End Select
                    sStreetName2 = sStreetName2.Trim

                    ' With the setting on, rows order by street name and then by number. Otherwise
                    ' they order by number and then by name. Example: "12 Elm St" against "9 Oak
                    ' Ave" gives -1 by name, since Elm sorts before Oak, but 1 by number, since 12
                    ' is greater than 9.
                    If vs.SortByStreetName Then
                        ' Uses VB's string comparison operators, whose case handling follows the
                        ' project's Option Compare setting. The number-first branch instead uses
                        ' String.Compare.
                        If sStreetName1 > sStreetName2 Then
                            iResult = 1
                        ElseIf sStreetName1 < sStreetName2 Then
                            iResult = -1
                        ElseIf iStreetNum1 > iStreetNum2 Then
                            iResult = 1
                        ElseIf iStreetNum1 < iStreetNum2 Then
                            iResult = -1
                        Else
                            iResult = 0
                        End If


                    Else
                        If iStreetNum1 > iStreetNum2 Then
                            iResult = 1
                        ElseIf iStreetNum1 < iStreetNum2 Then
                            iResult = -1
                        Else

                            iResult = String.Compare(sStreetName1, sStreetName2)
                        End If
                    End If

                    ' Every branch above overwrites the initial -2, so only -1, 0, 1 or a
                    ' String.Compare sign reaches the grid.
                    e.Result = iResult


                    'We're done sorting this way
                    e.Handled = True

                    Exit Sub
                ' This case has no body, so execution leaves the Select and reaches the date
                ' comparison below.
                Case "DeadlineDateString"

                ' Returning with e.Handled False lets the grid sort this column itself.
                Case Else
                    Exit Sub
            End Select

            'Fallback behavior
            sortColumn = e.Column.FieldName
            Try
                ' Each cell is converted to a Date through xNullFunctions.dNull, with 0 passed as
                ' its fallback argument.
                Dim dtDate1 As Date = xNullFunctions.dNull(CType(e.RowObject1, DataRowView).Row(sortColumn), 0, True)
                Dim dtDate2 As Date = xNullFunctions.dNull(CType(e.RowObject2, DataRowView).Row(sortColumn), 0, True)

                Dim iResult As Integer = 0

                If dtDate1 > dtDate2 Then
                    iResult = 1
                ElseIf dtDate1 < dtDate2 Then
                    iResult = -1
                Else
                    iResult = 0
                End If

                ' The sign is flipped when the form's sortDirection field is Descending. IIf
                ' returns Object, so the multiplication is late-bound.
                e.Result = iResult * IIf(sortDirection = System.ComponentModel.ListSortDirection.Descending, -1, 1)
            Catch ex As Exception
                ' Any failure while reading or converting either cell makes the two rows compare
                ' as equal, and the sort still counts as handled.
                e.Result = 0
            End Try

            'We're done sorting the date way
            e.Handled = True

            Exit Sub

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Handles both column reorders and column changes. Each time, it rebuilds the saved column
    ''' list so that it matches the grid's current visible columns in their display order.
    ''' </summary>
    Private Sub gvMain_ColumnPositionChanged(sender As Object, e As System.EventArgs) Handles gvMain.ColumnPositionChanged, gvMain.ColumnChanged

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Maintenance Viewer",
        New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The list is cleared first so that it holds exactly the visible columns, with no
            ' stale or duplicate field names carried over from earlier saves.
            vs.DisplayColumns.Clear()

            For Each gc As GridColumn In gvMain.VisibleColumns
                vs.DisplayColumns.Add(gc.FieldName)
            Next
            vs.Save()

            ' Best-fit is skipped while bIsLoading is set, so column events raised during a load
            ' do not resize the columns.
            If Not bIsLoading Then AdjustColumnBestFit()

            Exit Sub


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub gcMain_DataSourceChanged(sender As Object, e As EventArgs) Handles gcMain.DataSourceChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Maintenance Viewer",
        New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try


            ' Headers are hidden whenever no data source is bound, and shown again as soon as one
            ' is assigned.
            gvMain.OptionsView.ShowColumnHeaders = gcMain.DataSource IsNot Nothing

            Exit Sub


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. An exception from LoadData is logged, then rethrown, and the
    ''' BackgroundWorker passes it to RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Maintenance Viewer",
        New Object() {sender, e}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            LoadData()



        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Maintenance Viewer",
        New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The status form is closed before any error is reported, so the message box is not
            ' left behind it.
            fStatus.Close()

            ' Only e.Error is checked. A cancelled run, like a successful one, closes the status
            ' form without a message.
            If e.Error IsNot Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show("The maintenance data could not be loaded." & vbCrLf & vbCrLf & e.Error.Message, "Maintenance Viewer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Raised when the user cancels from the status form. It records the cancellation in
    ''' bLoadCancelled and asks each busy worker to stop.
    ''' </summary>
    Private Sub fStatus_UserCancelled() Handles fStatus.UserCancelled
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            bLoadCancelled = True

            ' CancelAsync only sets CancellationPending on the worker. The work stops early only
            ' where its code checks that flag.
            If bwLoad IsNot Nothing AndAlso bwLoad.IsBusy Then
                bwLoad.CancelAsync()
            End If

            If bwPrepPrinting IsNot Nothing AndAlso bwPrepPrinting.IsBusy Then
                bwPrepPrinting.CancelAsync()
                ' Print preparation also needs cppe.CancelOperation, in addition to the worker's
                ' cancellation request.
                cppe.CancelOperation()
            End If

            If bwReport IsNot Nothing AndAlso bwReport.IsBusy Then
                bwReport.CancelAsync()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Runs RunReportWeb on the bwLog worker thread. Progress text reaches the UI through
    ''' bwLog_ProgressChanged.
    ''' </summary>
    Private Sub bwLog_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLog.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Maintenance Viewer",
        New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            RunReportWeb()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the worker's progress text on the status form. For example, a UserState of "Building
    ''' report" displays "Building report", a blank line, and then "Please wait...".
    ''' </summary>
    Private Sub bwLog_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLog.ProgressChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Maintenance Viewer",
        New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'Update the progress upon the realize of the item
            fStatus.lblMessage.Text = e.UserState & vbCrLf & vbCrLf & "Please wait..."
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

End Class
