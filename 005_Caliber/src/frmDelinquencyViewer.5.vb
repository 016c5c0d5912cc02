' Lets users edit delinquencies from the viewer's two grids: a grouped master/detail grid
' (dgComplex/gvComplex) and a flat grid (gvSimple). After an edit dialog closes, stored procedure
' reloads refresh the affected in-memory rows in place, so the grid shows saved values without
' requerying everything. Double-clicking either grid goes through the same edit handler as the
' toolbar button. Helper methods build filter description strings, resolve the client, group and
' unit for a delinquency, and start the violation log background report. Every method uses the
' same timing pattern: Enter on entry, Fault and rethrow on an exception, and Log with elapsed
' milliseconds in Finally.
Imports System.Reflection
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo.BuildParam
Imports AlmeVo.Globals
Imports AlmeVo.xNullFunctions
Imports Newtonsoft.Json.Linq

Partial Public Class frmDelinquencyViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Takes one of three edit paths. If the complex grid is visible, whether the focused view has
    ''' a parent decides between editing one detail delinquency and editing the whole grouped row.
    ''' Otherwise the first selected row of the simple grid is edited. Each path copies reload
    ''' results into the existing DataRows, which the grid is bound to, rather than reloading the
    ''' grid.
    ''' </summary>
    Private Sub bbiEdit_Click(sender As Object, e As EventArgs) Handles bbiEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' The wait cursor is also reset in Finally, which runs even on the Exit Sub branches
            ' below.
            Cursor = Cursors.WaitCursor
            If dgComplex.Visible = True Then
                If gvComplex.SelectedRowsCount > 0 Then
                    Dim DetailView As DevExpress.XtraGrid.Views.Grid.GridView
                    Dim isdetail As Boolean = False
                    ' A focused view with no parent view is the top-level master view. A non-null
                    ' parent means focus is inside an expanded detail (child) view.
                    If dgComplex.FocusedView.ParentView Is Nothing Then
                        'not grouped
                        isdetail = False
                    Else
                        'grouped
                        isdetail = True                                                  'grouped unit row
                        ' The detail view comes from the first selected master row, using relation
                        ' index 0. DetailView is only assigned in this branch, and it is only read
                        ' when isdetail is True.
                        DetailView = gvComplex.GetDetailView(gvComplex.GetSelectedRows()(0), 0)
                    End If
                    If isdetail Then

                        ' Only the first selected detail row is edited. With no detail row
                        ' selected, nothing happens and Finally restores the cursor.
                        If DetailView.GetSelectedRows.Count > 0 Then

                            ' The detail DataRow is wrapped in a Delinquency object and handed to
                            ' the edit dialog; the same DataRow is refreshed afterwards.
                            Dim DR As DataRow = DetailView.GetDataRow(DetailView.GetSelectedRows(0))    'del row
                            Dim del As New Delinquency.Delinquency(DR)

                            '*************************************
                            '     Edit Single Delinquency
                            '******************************
                            Dim frm As New frmDelinquency(del)

                            ' Only an OK result triggers the refresh; cancelling leaves both the
                            ' detail row and the group row untouched.
                            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                                'reload the single del to get the values from mDS just changed in edit form
                                Dim DStemp As New DataSet
                                Dim err As String = ""
                                ' A single input parameter keyed by DelinquencyID is built in an
                                ' ArrayList and converted to the typed array ExecuteSPFill takes.
                                ' On failure the err message is shown and the handler exits,
                                ' leaving the grid row unchanged.
                                Dim sparams() As OleDb.OleDbParameter = New System.Collections.ArrayList From {BuildParam(OleDb.OleDbType.Integer, DR("DelinquencyID"), "@DelinquencyID", ParameterDirection.Input)}.ToArray(GetType(OleDb.OleDbParameter))
                                If Not DT.ExecuteSPFill("[ReLoadDelinquency]", sparams, "del", DStemp, err) Then
                                    MsgBox(err, vbOKOnly + vbInformation, gBrandName)
                                    Exit Sub
                                End If

                                'loop through rows and columns (just one) to get the changed values back to our viewer
                                'also, keep track of next dade date because we don't want them messed up
                                Dim currentNextActionDate As DateTime = New DateTime(2000, 1, 1)
                                ' Every column of the grid's table is copied by name from the
                                ' reload result. The reload must therefore return each of those
                                ' column names, because a name lookup on DataRow throws for a
                                ' missing column.
                                For Each DRtemp As DataRow In DStemp.Tables("del").Rows
                                    For Each dc As DataColumn In DR.Table.Columns
                                        DR(dc.ColumnName) = DRtemp(dc.ColumnName)
                                        ' Names are trimmed and lowercased before comparing, so
                                        ' spacing or case differences in the column caption still
                                        ' match.
                                        If dc.ColumnName.Trim.ToLower = "next action date" Then
                                            currentNextActionDate = dNull(DR.Item(dc.ColumnName))
                                        End If
                                    Next
                                Next

                                'now, reload the grouped row with the special derivative values, the reason we do it this way is so
                                'the derivative fields (exc the group fields) are accurately cacluated, inc counts and amounts
                                'again, keeping track of next action date from above
                                Try
                                    ' The group row is the selected master row, the same one whose
                                    ' detail view was just edited.
                                    Dim GDR As DataRow = gvComplex.GetDataRow(gvComplex.GetSelectedRows(0))    'grouped row

                                    'reload the group level with special reload that does NOT attempt to sum up multiple rows into one
                                    DStemp = New DataSet
                                    Dim cparams As New ArrayList
                                    ' The summary reload is keyed by the group row's UnitAccountID
                                    ' and ProcessID, so it returns that one unit account's summary
                                    ' line.
                                    cparams.Add(BuildParam(OleDb.OleDbType.Integer, GDR("UnitAccountID"), "@UnitAccountID", ParameterDirection.Input))
                                    cparams.Add(BuildParam(OleDb.OleDbType.Integer, GDR("ProcessID"), "@ProcessID", ParameterDirection.Input))
                                    sparams = Nothing
                                    sparams = cparams.ToArray(GetType(OleDb.OleDbParameter))
                                    If Not DT.ExecuteSPFill("[ReLoadDelinquencySummary]", sparams, "del", DStemp, err) Then
                                        MsgBox(err, vbOKOnly + vbInformation, gBrandName)
                                        Exit Sub
                                    End If

                                    'loop through rows (just one) of grouped row and reset all values EXCEPT the del fields and overwrite
                                    'with the new derived values
                                    For Each DRtemp As DataRow In DStemp.Tables("del").Rows
                                        For Each dc As DataColumn In GDR.Table.Columns
                                            ' The four delinquency-specific columns keep their
                                            ' current grid values. Every other column takes the
                                            ' summary reload's value, except next action date,
                                            ' which is handled separately.
                                            If Not dc.ColumnName.Trim.ToLower = "delinquency date" And Not dc.ColumnName.Trim.ToLower = "last payment date" And Not dc.ColumnName.Trim.ToLower = "last payment amount" And Not dc.ColumnName.Trim.ToLower = "current balance" Then
                                                If dc.ColumnName.Trim.ToLower = "next action date" Then
                                                    ' The group's next action date only moves later. If
                                                    ' the edited delinquency's date is after the
                                                    ' group's, the group takes it; an earlier or equal
                                                    ' date leaves the group unchanged. The summary's own
                                                    ' value for this column is not used in this path.
                                                    If currentNextActionDate > dNull(GDR.Item(dc.ColumnName)) Then
                                                        GDR.Item(dc.ColumnName) = currentNextActionDate
                                                    End If
                                                Else
                                                    GDR.Item(dc.ColumnName) = DRtemp(dc.ColumnName)
                                                End If
                                            End If
                                        Next
                                    Next
                                Catch ex As Exception
                                    ' A failure while refreshing the group is shown but not
                                    ' rethrown, so the detail row changes already copied stay in
                                    ' place.
                                    MsgBox(ex.Message, vbOKOnly + vbInformation, gBrandName)
                                End Try

                            End If

                            Cursor = Cursors.Default
                        End If

                    Else
                        '************** Grouped Level
                        '********************************************************
                        '     Edit Grouped (Clamp) Delinquencies
                        '********************************************************
                        Dim GDR As DataRow = gvComplex.GetDataRow(gvComplex.GetSelectedRows(0))

                        ' The grouped dialog receives the shared dataset mDS and the group row.
                        ' Whether to refresh is decided by SomethingChanged rather than by the
                        ' dialog result.
                        Dim frm As New FrmGroupedDelinquency(mDS, GDR)
                        frm.ShowDialog()
                        If frm.SomethingChanged Then

                            Try
                                Dim reloadParams As New ArrayList
                                Dim err As String = ""

                                'reload the group level with special reload that does NOT attempt to sum up multiple rows into one
                                Dim summaryDR As DataRow = gvComplex.GetDataRow(gvComplex.GetSelectedRows(0))
                                Dim DStemp As New DataSet
                                Dim cparams As New ArrayList
                                cparams.Add(BuildParam(OleDb.OleDbType.Integer, summaryDR("UnitAccountID"), "@UnitAccountID", ParameterDirection.Input))
                                cparams.Add(BuildParam(OleDb.OleDbType.Integer, summaryDR("ProcessID"), "@ProcessID", ParameterDirection.Input))
                                Dim sparams() As OleDb.OleDbParameter = Nothing
                                sparams = cparams.ToArray(GetType(OleDb.OleDbParameter))
                                If Not DT.ExecuteSPFill("[ReLoadDelinquencySummary]", sparams, "del", DStemp, err) Then
                                    MsgBox(err, vbOKOnly + vbInformation, gBrandName)
                                    Exit Sub
                                End If

                                ' It takes the next action date of the summary reload in the loop
                                ' below.
                                Dim currentNextActionDate As DateTime

                                'loop through rows (just one) of grouped row and reset all values EXCEPT the del fields and overwrite
                                'with the new derived values
                                For Each DRtemp As DataRow In DStemp.Tables("del").Rows
                                    For Each dc As DataColumn In summaryDR.Table.Columns
                                        ' Same column rule as the detail path: the four
                                        ' delinquency fields are kept and the other columns are
                                        ' overwritten from the summary.
                                        If Not dc.ColumnName.Trim.ToLower = "delinquency date" And Not dc.ColumnName.Trim.ToLower = "last payment date" And Not dc.ColumnName.Trim.ToLower = "last payment amount" And Not dc.ColumnName.Trim.ToLower = "current balance" Then
                                            If dc.ColumnName.Trim.ToLower = "next action date" Then
                                                ' Here the date comes from the summary reload
                                                ' itself. It replaces the row's value only when
                                                ' later. For example, a summary date one week after
                                                ' the row's date is applied, while one a week
                                                ' earlier is ignored.
                                                currentNextActionDate = dNull(DRtemp(dc.ColumnName))
                                                If currentNextActionDate > dNull(summaryDR.Item(dc.ColumnName)) Then
                                                    summaryDR.Item(dc.ColumnName) = currentNextActionDate
                                                End If
                                            Else
                                                summaryDR.Item(dc.ColumnName) = DRtemp(dc.ColumnName)
                                            End If
                                        End If
                                    Next
                                Next

                                ' Selects all delinquency rows in mDS table "D" that belong to the
                                ' group's unit account. The filter is built by string
                                ' concatenation, so UnitAccountID is used as an unquoted number.
                                ' Each matching row is then reloaded individually.
                                Dim dels() As DataRow = mDS.Tables("D").Select("UnitAccountID = " & GDR("UnitAccountID"))
                                For Each DR As DataRow In dels
                                    Dim drparams As New ArrayList
                                    drparams.Add(BuildParam(OleDb.OleDbType.Integer, DR("DelinquencyID"), "@DelinquencyID", ParameterDirection.Input))
                                    sparams = Nothing
                                    sparams = drparams.ToArray(GetType(OleDb.OleDbParameter))
                                    ' DStemp is replaced with a fresh DataSet as the fill target
                                    ' for each delinquency.
                                    DStemp = New DataSet
                                    ' A failed reload exits the whole handler. Rows later in the
                                    ' dels array keep their old values, while the group row has
                                    ' already been refreshed.
                                    If Not DT.ExecuteSPFill("[ReLoadDelinquency]", sparams, "del", DStemp, err) Then
                                        MsgBox(err, vbOKOnly + vbInformation, gBrandName)
                                        Exit Sub
                                    End If

                                    'loop through rows and columns (just one) to get the changed values back to our viewer
                                    'also, keep track of next dade date because we don't want them messed up
                                    currentNextActionDate = New DateTime(2000, 1, 1)
                                    ' Errors while copying one delinquency's columns are
                                    ' swallowed, so a single mismatched row does not stop the
                                    ' remaining rows from refreshing.
                                    Try
                                        For Each DRtemp As DataRow In DStemp.Tables("del").Rows
                                            For Each dc As DataColumn In DR.Table.Columns
                                                DR(dc.ColumnName) = DRtemp(dc.ColumnName)
                                            Next
                                        Next
                                    Catch ex As Exception

                                    End Try
                                Next

                            Catch ex As Exception
                                ' Errors in the grouped refresh are reported to the user instead
                                ' of being rethrown through the logging Catch below.
                                MsgBox(ex.Message, vbOKOnly + vbInformation, gBrandName)
                            End Try

                        End If

                        Cursor = Cursors.Default
                    End If


                End If
            Else
                ' Simple grid path: only the first selected row is edited, and an empty selection
                ' does nothing.
                If gvSimple.GetSelectedRows.Count > 0 Then


                    '*************************************
                    '     Edit Single Delinquency
                    '******************************
                    Dim DR As DataRow = gvSimple.GetDataRow(gvSimple.GetSelectedRows(0))
                    Dim del As New Delinquency.Delinquency(DR)
                    Dim frm As New frmDelinquency(del)
                    If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                        'reload the single del to get the values from mDS just changed in edit form
                        Dim DStemp As New DataSet
                        Dim err As String = ""
                        ' Same reload-and-copy as the detail branch. The simple grid has no group
                        ' row, so the copied values are the only update.
                        Dim sparams() As OleDb.OleDbParameter = New System.Collections.ArrayList From {BuildParam(OleDb.OleDbType.Integer, DR("DelinquencyID"), "@DelinquencyID", ParameterDirection.Input)}.ToArray(GetType(OleDb.OleDbParameter))
                        If Not DT.ExecuteSPFill("[ReLoadDelinquency]", sparams, "del", DStemp, err) Then
                            MsgBox(err, vbOKOnly + vbInformation, gBrandName)
                            Exit Sub
                        End If

                        'loop through rows and columns (just one) to get the changed values back to our viewer
                        'also, keep track of next dade date because we don't want them messed up
                        Dim currentNextActionDate As DateTime = New DateTime(2000, 1, 1)
                        For Each DRtemp As DataRow In DStemp.Tables("del").Rows
                            For Each dc As DataColumn In DR.Table.Columns
                                DR(dc.ColumnName) = DRtemp(dc.ColumnName)
                                If dc.ColumnName.Trim.ToLower = "next action date" Then
                                    currentNextActionDate = dNull(DR.Item(dc.ColumnName))
                                End If
                            Next
                        Next


                        Cursor = Cursors.Default
                    End If

                End If
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            ' Logs the fault and rethrows with the original stack; Finally still runs first for
            ' cursor reset and timing.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' Restores the default cursor on every exit: normal completion, Exit Sub, or
            ' exception.
            Cursor = Cursors.Default
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the client, group, unit and unit account ID through ByRef arguments. Client and
    ''' group prefer gCore's current selections and fall back to lookup by the delinquency's IDs.
    ''' The unit is always looked up by UnitID.
    ''' </summary>
    Private Sub GetHierarchyObjects(ByVal del As Delinquency.Delinquency, ByRef u As Common_Objects.Unit, ByRef uaID As Integer, ByRef g As Common_Objects.Group, ByRef c As Common_Objects.Client)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", {del, u, uaID, g, c})
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim ds As New System.Data.DataSet
            ' Outputs are cleared first, so any output not assigned before an exception is Nothing
            ' rather than a value left over from the caller.
            u = Nothing : g = Nothing : c = Nothing

            'client
            If gCore.CurrentClient IsNot Nothing Then
                ' The current client is used as is; it is not compared with del.ClientID.
                c = gCore.CurrentClient
            Else
                c = gCore.GetObjectFromID(gCore.MainObjectTypes.client, del.ClientID)
            End If

            'group
            If gCore.CurrentGroup IsNot Nothing Then
                ' Same rule as the client: the current group wins over del.GroupID whenever one is
                ' set.
                g = gCore.CurrentGroup
            Else
                g = gCore.GetObjectFromID(gCore.MainObjectTypes.group, del.GroupID)
            End If

            'unit
            u = gCore.GetObjectFromID(gCore.MainObjectTypes.unit, del.UnitID)

            'unit account
            uaID = del.UnitAccountID
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Handles DoubleClick for both grids. The sender decides which view's selection is checked,
    ''' and both go through bbiEdit.PerformClick, so a double-click behaves exactly like the Edit
    ''' button. With no row selected, nothing happens.
    ''' </summary>
    Private Sub dgSimple_CellDoubleClick(sender As Object, e As EventArgs) Handles dgSimple.DoubleClick, dgComplex.DoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If sender Is dgComplex Then
                If gvComplex.SelectedRowsCount > 0 Then
                    bbiEdit.PerformClick()
                End If
            Else
                If sender Is dgSimple Then
                    If gvSimple.SelectedRowsCount > 0 Then
                        bbiEdit.PerformClick()
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Always starts with "Filter Info:  ". If the main form has no selected node text, only that
    ''' prefix is returned. A node whose text starts with "Home -" becomes "All Clients, ", and any
    ''' other text is appended as is, so a node "Group A" gives "Filter Info:  Group A, ".
    ''' </summary>
    Public Function GetFilterInfo() As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer")
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try


            Dim finfo As String = "Filter Info:  "
            ' GetSelectedNodeText is called once for the empty check and again to read the text.
            If Not fMain.GetSelectedNodeText = "" Then
                Dim nodetext As String = fMain.GetSelectedNodeText
                If nodetext.StartsWith("Home -") Then
                    finfo &= "All Clients, "
                Else
                    finfo &= nodetext & ", "
                End If
            End If

            Return finfo
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Function

    ''' <summary>
    ''' Checks the radio buttons in a fixed order and the first checked one wins. Between and Since
    ''' include the picker dates in the current culture's short date format, for example "Since
    ''' &lt;short date&gt;, ". If none is checked, an empty string is returned. Each non-empty
    ''' result ends with ", ", matching the pieces GetFilterInfo appends.
    ''' </summary>
    Private Function GetDateFilterInfo(ByVal u As frmFilterDate) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", {u})
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim fcriteria As String
            If u.rdBetween.Checked Then
                fcriteria = "Dates between " & CStr(u.dpBetween1.Value.ToShortDateString) & " and " & CStr(u.dpBetween2.Value.ToShortDateString) & ", "
            ElseIf u.rdLastMonth.Checked Then
                fcriteria = "Last Month, "
            ElseIf u.rdLastQuarter.Checked Then
                fcriteria = "Last Quarter, "
            ElseIf u.rdLastWeek.Checked Then
                fcriteria = "Last Week, "
            ElseIf u.rdLastYear.Checked Then
                fcriteria = "Last Year, "
            ElseIf u.rdSince.Checked Then
                fcriteria = "Since " & CStr(u.dpSince.Value.ToShortDateString) & ", "
            ElseIf u.rdThisMonth.Checked Then
                fcriteria = "This Month, "
            ElseIf u.rdThisQuarter.Checked Then
                fcriteria = "This Quarter, "
            ElseIf u.rdThisWeek.Checked Then
                fcriteria = "This Week, "
            ElseIf u.rdThisYear.Checked Then
                fcriteria = "This Year, "
            ElseIf u.rdToday.Checked Then
                fcriteria = "Today, "
            Else
                fcriteria = ""
            End If
            Return fcriteria
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Function

    ''' <summary>
    ''' Starts the violation log report on the bwDelinquencyLog background worker. It refuses while
    ''' the worker is busy, because RunWorkerAsync throws InvalidOperationException if IsBusy is
    ''' true. The message tells the user that an open print preview from the previous report keeps
    ''' the worker busy.
    ''' </summary>
    Private Sub ViolationLogToolStripMenuItem_Click(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", {sender, e})
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If bwDelinquencyLog.IsBusy Then
                MsgBox("Unable to run the Violation Log Report while a previous report is in Print Preview mode.  Please close the Print Preview for the previous report, and then try again.", vbOKOnly + vbExclamation, "Violation Log Report Error")
            Else
                bwDelinquencyLog.RunWorkerAsync()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Sub

End Class
