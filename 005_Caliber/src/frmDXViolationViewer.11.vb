' Drives the main violation grid's mouse, keyboard, editing and drawing behaviour. A double-click
' on a cell opens one selected row through the edit toolbar button. Key presses keep bMulti in
' step with Shift/Ctrl. Clicks on the print column header or its cells drive bulk-print selection,
' and bCancelCheck passes a refusal from MouseDown on to ShowingEditor. RowCellStyle colours
' checked rows, and CustomColumnDisplayText appends a reason to Monitored statuses. Every handler
' follows one logging pattern: Enter, then a stopwatch, Fault plus rethrow on error, and elapsed
' time logged in Finally.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Common_Objects
Imports Common_Objects.Globals

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Double-click on a data cell opens the selected violation by clicking tsbEdit, so it runs the
    ''' same code as the toolbar button. With zero rows selected nothing happens. With two or more,
    ''' the user is warned and bMulti is cleared.
    ''' </summary>
    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        ' The logger gets this method's MethodInfo by name and exact parameter types, so the
        ' string and type array must be kept in step with the signature. Renaming the handler
        ' without updating them makes GetMethod return Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("gvMain_DoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Dim ghi As GridHitInfo

        Try
            ' DoubleClick carries no location, so the current cursor position is converted to
            ' grid-control client coordinates before hit-testing.
            ghi = gvMain.CalcHitInfo(gcMain.PointToClient(MousePosition))

            ' Headers, row indicators and empty grid space are ignored; only a double-click
            ' landing inside a row cell acts.
            If ghi.InRowCell Then
                If gvMain.GetSelectedRows.Count > 0 Then
                    If gvMain.GetSelectedRows.Count < 2 Then
                        tsbEdit.PerformClick()
                    Else
                        ' Clearing bMulti here means the next unmodified key press will not clear
                        ' the multi-row selection in gvMain_KeyDown.
                        MessageBox_THREADSAFE(Me, "Please select a single Violation before opening.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        bMulti = False
                    End If
                End If
            End If
        Catch ex As Exception
            ' The fault is logged and then rethrown with Throw, which keeps the original stack
            ' trace for the caller.
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXViolationViewer).GetMethod("gvMain_DoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            ' Finally runs on both the normal and the exception path, so the elapsed time is
            ' logged either way.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("gvMain_DoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Clears a multi-row selection when a plain key is pressed after a Shift/Ctrl selection, then
    ''' records whether a modifier is now held. Nothing changes while bClosingViolations is set.
    ''' </summary>
    Private Sub gvMain_KeyDown(sender As Object, e As KeyEventArgs) Handles gvMain.KeyDown
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("gvMain_KeyDown", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyEventArgs)}, Nothing), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If Not bClosingViolations Then
                If bMulti Then
                    If Not (e.Shift Or e.Control) Then
                        gvMain.ClearSelection()
                    End If
                End If

                ' Boolean Or evaluates both flags. Pressing Shift or Ctrl itself reports that
                ' modifier, so bMulti becomes True before the click that extends the selection.
                bMulti = e.Shift Or e.Control
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXViolationViewer).GetMethod("gvMain_KeyDown", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("gvMain_KeyDown", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    Private Sub gvMain_KeyUp(sender As Object, e As KeyEventArgs) Handles gvMain.KeyUp
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("gvMain_KeyUp", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyEventArgs)}, Nothing), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If Not bClosingViolations Then
                ' Recomputes bMulti from the modifiers reported with the key release, keeping it
                ' in step when Shift or Ctrl is let go.
                bMulti = (e.Shift Or e.Control)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXViolationViewer).GetMethod("gvMain_KeyUp", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("gvMain_KeyUp", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(KeyEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Handles two kinds of left click. A click on the print column header toggles the print check
    ''' on every row. A click on any row decides whether the grid stays editable, which only happens
    ''' for the print column. Closed rows are refused unless the settings allow them.
    ''' </summary>
    Private Sub gvMain_MouseDown(sender As Object, e As MouseEventArgs) Handles gvMain.MouseDown
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("gvMain_MouseDown", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(MouseEventArgs)}, Nothing), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Dim ghi As GridHitInfo

        Try
            If Not bClosingViolations Then
                ' Unlike DoubleClick, MouseDown supplies the location, already in the view's
                ' coordinates.
                ghi = gvMain.CalcHitInfo(e.Location)

                If e.Button = MouseButtons.Left Then
                    If ghi.InColumnPanel Then
                        ' The null-conditional yields Nothing when the header hit has no column,
                        ' so no Case matches and nothing happens.
                        Select Case ghi.Column?.FieldName
                            Case "colPrint"
                                Cursor = Cursors.WaitCursor
                                ' DoEvents lets the wait cursor repaint before the loop over every
                                ' row starts.
                                Application.DoEvents()

                                ' Outside bulk print mode no rows change; only the header tooltip
                                ' is refreshed below.
                                If vs.BulkPrintMode Then

                                    ' bAllChecked records the state left by the previous header
                                    ' click. CheckStatus holds the action the next click will
                                    ' perform and is shown as the tooltip.
                                    If bAllChecked Then 'CHECKED
                                        bAllChecked = False
                                        CheckStatus = "Check All"
                                        ' Row handles run from 0 to RowCount - 1 over the rows the
                                        ' view currently shows. Each is cast to DataRowView, so
                                        ' the grid must be bound to a DataView.
                                        For i As Integer = 0 To gvMain.RowCount - 1
                                            CType(gvMain.GetRow(i), DataRowView).Row.Item("colPrint") = False
                                        Next
                                    Else 'UNCHECKED
                                        bAllChecked = True
                                        CheckStatus = "Uncheck All"
                                        ' Example: visible rows with status Open, Monitored and
                                        ' Closed. Only the Open row gets colPrint = True; the
                                        ' other two keep their current value.
                                        For i As Integer = 0 To gvMain.RowCount - 1
                                            Dim row As DataRow = CType(gvMain.GetRow(i), DataRowView).Row
                                            Dim bIsOk As Boolean = True
                                            ' If StatusText cannot be read, the error is swallowed
                                            ' and bIsOk stays True, so the row is checked.
                                            Try
                                                If AlmeVo.xNullFunctions.sNull(row.Item("StatusText"),, True) = "Monitored" Or AlmeVo.xNullFunctions.sNull(row.Item("StatusText"),, True) = "Closed" Then bIsOk = False
                                            Catch ex As Exception
                                            End Try
                                            If bIsOk Then
                                                row.Item("colPrint") = True
                                            End If
                                        Next
                                    End If
                                End If
                                ' Runs whether or not bulk print mode is on, so the tooltip always
                                ' shows the current CheckStatus.
                                ghi.Column.ToolTip = CheckStatus
                                Cursor = Cursors.Default
                                Application.DoEvents()
                        End Select
                    End If
                End If

                If ghi.InRow OrElse ghi.InRowCell Then
                    ' Commits any pending cell edit before the editable state is changed below.
                    gvMain.CloseEditor()
                    ' Any column other than colPrint makes the whole view read-only and stops
                    ' here. If no column was hit, Nothing compares as an empty string, which also
                    ' differs from "colPrint" and takes this exit.
                    If ghi?.Column?.FieldName <> "colPrint" Then
                        gvMain.OptionsBehavior.Editable = False
                        Return
                    End If
                    Dim row As DataRow
                    row = CType(gvMain.GetRow(ghi.RowHandle), DataRowView).Row
                    gvMain.CloseEditor()
                    ' Closed rows can be checked only when IncludeClosedItemsFromBulkPrint is on.
                    ' Otherwise the check is forced back to False and bCancelCheck makes
                    ' gvMain_ShowingEditor refuse the checkbox editor.
                    If (Not vs.IncludeClosedItemsFromBulkPrint) And AlmeVo.xNullFunctions.sNull(row.Item("StatusText"),, True) = "Closed" Then
                        MessageBox_THREADSAFE(Me, "You cannot bulk print closed items with your current settings. If you want to be able to bulk print closed items, please select the 'Allow Closed Items to be Bulk Printed' from the 'Settings' menu.", "Cannot Print Closed Items", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        row.Item("colPrint") = False
                        bCancelCheck = True
                    End If
                    ' Editing is enabled only after a print-column click, so the checkbox editor
                    ' can open. Sorting on that column is switched off.
                    gvMain.OptionsBehavior.Editable = True
                    ghi.Column.OptionsColumn.AllowSort = DefaultBoolean.False
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXViolationViewer).GetMethod("gvMain_MouseDown", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(MouseEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("gvMain_MouseDown", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(MouseEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' While bCancelCheck is True, every editor the view tries to open is cancelled. This stops a
    ''' refused closed row from being checked by the click that follows MouseDown.
    ''' </summary>
    Private Sub gvMain_ShowingEditor(sender As Object, e As ComponentModel.CancelEventArgs) Handles gvMain.ShowingEditor
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("gvMain_ShowingEditor", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.CancelEventArgs)}, Nothing), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            If bCancelCheck Then
                e.Cancel = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXViolationViewer).GetMethod("gvMain_ShowingEditor", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.CancelEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("gvMain_ShowingEditor", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.CancelEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Paints checked rows in bulk print mode with a vertical two-colour gradient. It is red when
    ''' the row has no TemplateName and green when it has one.
    ''' </summary>
    Private Sub gvMain_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles gvMain.RowCellStyle
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("gvMain_RowCellStyle", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(RowCellStyleEventArgs)}, Nothing), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' The inner empty Catch swallows any styling error, so the cell is drawn with its
            ' default appearance. Such errors never reach the outer Fault logging or rethrow.
            Try
                Dim gView As GridView = sender
                ' Negative handles, such as group rows, are skipped.
                If e.RowHandle >= 0 Then
                    Dim status As String = gView.GetRowCellDisplayText(e.RowHandle, gView.Columns("StatusText"))
                    Dim sFRT As String = gView.GetRowCellDisplayText(e.RowHandle, gView.Columns("TemplateName"))
                    ' The check state is read from the print column's display text, so a row
                    ' counts as checked only when that text equals "checked" in any letter case.
                    Dim bFRTexists As Boolean = gView.GetRowCellDisplayText(e.RowHandle, gView.Columns("colPrint")).ToLower = "checked"
                    e.Appearance.GradientMode = LinearGradientMode.Vertical
                    If vs.BulkPrintMode And bFRTexists Then
                        ' A dark foreground means all three RGB channels are below 125; black
                        ' (0,0,0) qualifies. Dark text keeps the existing back colour at the top
                        ' and shades to red or green at the bottom. Lighter text reverses this,
                        ' starting red or green and shading to the original colour.
                        If e.Appearance.ForeColor.R < 125 And e.Appearance.ForeColor.G < 125 And e.Appearance.ForeColor.B < 125 Then
                            If sFRT = "" Then
                                e.Appearance.BackColor2 = Color.Firebrick
                                e.Appearance.BackColor = e.Appearance.BackColor
                            Else
                                e.Appearance.BackColor2 = Color.ForestGreen
                                e.Appearance.BackColor = e.Appearance.BackColor
                            End If
                        Else
                            If sFRT = "" Then
                                e.Appearance.BackColor2 = e.Appearance.BackColor
                                e.Appearance.BackColor = Color.Firebrick
                            Else
                                e.Appearance.BackColor2 = e.Appearance.BackColor
                                e.Appearance.BackColor = Color.ForestGreen
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXViolationViewer).GetMethod("gvMain_RowCellStyle", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(RowCellStyleEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("gvMain_RowCellStyle", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(RowCellStyleEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Only for cells in the StatusText column whose value is "Monitored" and whose bound row has a
    ''' non-blank MonitoredReason, the text is shown as "Monitored - reason". Every other cell keeps
    ''' its normal text.
    ''' </summary>
    Private Sub gvMain_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles gvMain.CustomColumnDisplayText
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("gvMain_CustomColumnDisplayText", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(CustomColumnDisplayTextEventArgs)}, Nothing), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Try

                If e.Column Is Nothing OrElse e.Column.FieldName <> "StatusText" Then Exit Try

                ' Negative list-source indexes do not map to a data row, so they are left
                ' unchanged.
                If e.ListSourceRowIndex < 0 Then Exit Try

                Dim statusText As String = AlmeVo.xNullFunctions.sNull(e.Value, , True)
                If statusText <> "Monitored" Then Exit Try

                Dim view As GridView = TryCast(sender, GridView)
                If view Is Nothing Then Exit Try

                ' ListSourceRowIndex indexes the bound data source, not the visible grid order.
                ' The row is therefore looked up in the DataView, or failing that in a DataTable,
                ' with a bounds check in each case.
                Dim dataView As DataView = TryCast(view.DataSource, DataView)
                Dim row As DataRow = Nothing

                If dataView IsNot Nothing AndAlso e.ListSourceRowIndex < dataView.Count Then
                    row = dataView(e.ListSourceRowIndex).Row
                Else
                    Dim dt As DataTable = TryCast(view.DataSource, DataTable)
                    If dt IsNot Nothing AndAlso e.ListSourceRowIndex < dt.Rows.Count Then
                        row = dt.Rows(e.ListSourceRowIndex)
                    End If
                End If

                If row Is Nothing Then Exit Try

                ' MonitoredReason is optional; tables without it show the plain status.
                If Not row.Table.Columns.Contains("MonitoredReason") Then Exit Try

                ' Example: a reason of "  Pending  " is trimmed to "Pending", giving "Monitored -
                ' Pending". A reason that is blank after trimming leaves "Monitored" alone.
                Dim reason As String = AlmeVo.xNullFunctions.sNull(row("MonitoredReason"), , True).Trim()
                If reason <> "" Then
                    e.DisplayText = statusText & " - " & reason
                End If

            Catch
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXViolationViewer).GetMethod("gvMain_CustomColumnDisplayText", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(CustomColumnDisplayTextEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("gvMain_CustomColumnDisplayText", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(CustomColumnDisplayTextEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
End Class
