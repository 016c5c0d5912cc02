' Event handlers of the budgeting form that tie the budget grid, its toolbar toggles and the
' form's lifecycle to helper routines elsewhere in the class. Every handler except the closing and
' help handlers uses the same timing wrapper: MethodTimeLogger.Enter, a stopwatch, Fault and
' rethrow on error, and Log of the elapsed milliseconds in Finally. Grid events decide which rows
' show, using each row's Visible column, and how rows with AccountID -1 or -2 are drawn. Toggle
' items re-run ApplyFilters or ReloadMonthHeaders and then persist their state with SaveSettings,
' while resize and column-width events keep the totals grid aligned with the budget grid. Closing
' checks mState and may call Save before the form is allowed to close.
Imports CommonObjects
Imports SharedObjects
Imports DevExpress.XtraGrid.Columns
Imports Common_Objects
Imports DevExpress.XtraEditors.Repository
Imports System.Math
Imports System.Reflection
Imports Excel_Interop_Object_Class
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports DevExpress.XtraReports
Imports DevExpress.Data.Filtering
Imports LoggingService

Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Decides, row by row, whether a budget row is shown, based on that row's Visible column
    ''' rather than on the grid's filter criteria. A hidden row is marked Handled so the grid takes
    ''' e.Visible as final. A shown row is left unhandled, so the grid's own filtering still runs on
    ''' it. Because the inner Try wraps all of the work, a failure while reading the row ends with
    ''' the row shown, not with an error.
    ''' </summary>
    Private Sub gvBudget_CustomRowFilter(sender As Object, e As RowFilterEventArgs) Handles gvBudget.CustomRowFilter
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                If gvBudget.DataSource(e.ListSourceRow).Row("Visible") = "True" Then

                End If

                ' ListSourceRow is the row's index in the view's data source (the budget table's
                ' DataView), not a row handle, so the row is read from that view.
                Dim rowView As System.Data.DataRow = CType(Me.gvBudget.DataSource, DataView)(e.ListSourceRow).Row
                If rowView IsNot Nothing Then
                    ' Only a False result from the helper for the Visible value hides the row. Any
                    ' other result, including the default the helper is given, leaves the row
                    ' shown.
                    If xNullFunctions.bNull(rowView("Visible"), 0, True) = False Then
                        e.Visible = False
                        e.Handled = True
                    Else
                        e.Visible = True

                    End If
                Else
                    ' A missing data row is treated as visible, so the grid never hides something
                    ' it cannot inspect.
                    e.Visible = True
                End If
            Catch ex As Exception
                ' Any error while reading the row, such as an index outside the data view, keeps
                ' the row visible. The outer Fault-and-rethrow path is never reached for these
                ' errors.
                e.Visible = True
            End Try
        Catch ex As Exception
            ' Fault records the exception and Throw rethrows it with its stack intact. The Finally
            ' block below still logs the elapsed time on both the success and failure paths.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub
    Private Sub gvBudget_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles gvBudget.RowCellStyle
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Gives special rows their look without changing the data. A row whose AccountID reads as -1
    ''' shows only its GLAccount cell, in bold, and every other cell of that row is drawn blank. A
    ''' row whose AccountID reads as -2 gets a bold GLAccount cell and keeps its other values. Row
    ''' handles without a data row are drawn with the grid's defaults.
    ''' </summary>
    Private Sub gvBudget_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvBudget.CustomDrawCell
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            If gvBudget.GetDataRow(e.RowHandle) Is Nothing Then

            ElseIf xNullFunctions.iNull(gvBudget.GetDataRow(e.RowHandle)("AccountID"), 0, True) = -1 Then

                If e.Column.FieldName = "GLAccount" Then
                    ' The Bold check skips building a new Font when the appearance is already
                    ' bold. The new font keeps the name and size but carries only the Bold style,
                    ' so italic or underline on the original is dropped.
                    If Not e.Appearance.Font.Bold Then
                        e.Appearance.Font = New System.Drawing.Font(e.Appearance.Font.Name, e.Appearance.Font.Size, FontStyle.Bold)
                    End If
                Else
                    ' Only the displayed text is cleared. The cell's value stays in the data row,
                    ' so totals or saves that read the row still see it.
                    e.DisplayText = ""
                End If

            ElseIf xNullFunctions.iNull(gvBudget.GetDataRow(e.RowHandle)("AccountID"), 0, True) = -2 Then
                If e.Column.FieldName = "GLAccount" Then
                    If Not e.Appearance.Font.Bold Then
                        e.Appearance.Font = New System.Drawing.Font(e.Appearance.Font.Name, e.Appearance.Font.Size, FontStyle.Bold)
                    End If
                End If

            End If


        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub
    ''' <summary>
    ''' The button hands all of the saving work to SaveClick, so any other path that calls SaveClick
    ''' behaves the same way.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            SaveClick()

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub


    ''' <summary>
    ''' The filters are reapplied before the settings are saved, so the grid reflects the new toggle
    ''' state by the time that state is persisted.
    ''' </summary>
    Private Sub bmiShowOnlyItemsWithBudgetAMount_DownChanged(sender As Object, e As ItemClickEventArgs) Handles bmiShowOnlyItemsWithBudgetAMount.DownChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ApplyFilters()
            SaveSettings()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Same order as the budget-amount toggle: filter first, then persist the toggle state.
    ''' </summary>
    Private Sub bmiShowOnlyIncomeExpense_DownChanged(sender As Object, e As ItemClickEventArgs) Handles bmiShowOnlyIncomeExpense.DownChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ApplyFilters()
            SaveSettings()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Works only when the grid has rows. With an empty grid, toggling category headers shows no
    ''' tip, does not reapply the filters and does not save the setting.
    ''' </summary>
    Private Sub bmiShowCategoryHeaders_DownChanged(sender As Object, e As ItemClickEventArgs) Handles bmiShowCategoryHeaders.DownChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            If gvBudget.RowCount > 0 Then
                Dim msg = String.Empty
                ' The sender is read late-bound for its Down property, which reflects the new
                ' toggle state. The tip explains that the sort order changes only after the window
                ' is reopened, while the filters below update at once.
                If sender.Down Then
                    msg = "Tip: In order to change the sorting by category try closing and re-opening the window"
                Else
                    msg = "Tip: In order to change the sorting by account code try closing and re-opening the window"
                End If
                MsgBox(msg, MsgBoxStyle.Information, "Update sorting")
                ApplyFilters()

                SaveSettings()
            End If


        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all three month-header format items. Switching any of them rebuilds the
    ''' month column captions and then saves the choice.
    ''' </summary>
    Private Sub bmiFullMonth_DownChanged(sender As Object, e As ItemClickEventArgs) Handles bmiFullMonth.DownChanged, bmiMonthAbbrevLower.DownChanged, bmiMonthUpper.DownChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ReloadMonthHeaders()
            SaveSettings()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub


    ''' <summary>
    ''' This check runs each time the menu opens, so the create-from-current item is enabled only
    ''' while a budget is loaded into curBudget.
    ''' </summary>
    Private Sub ActionsPopupMenu_BeforePopup(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ActionsPopupMenu.BeforePopup
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Me.bmiCreateNewBudgetFromCurrent.Enabled = Not (Me.curBudget Is Nothing)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the new width onto the totals grid column at the same position, which assumes both
    ''' grids list their columns in the same order. A column missing from the budget grid gives
    ''' index -1, and an index past the end of the totals grid throws. The inner Try swallows either
    ''' error and leaves that width unchanged.
    ''' </summary>
    Private Sub gvBudget_ColumnWidthChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.ColumnEventArgs) Handles gvBudget.ColumnWidthChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                Me.gvTotals.Columns(Me.gvBudget.Columns.IndexOf(e.Column)).Width = e.Column.Width
            Catch ex As Exception
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' The form's ResizeEnd, its VisibleChanged and the grid's SizeChanged all call
    ''' SizeColumnsForTotals, so the totals columns are resized after any change in the grid's size
    ''' or in whether it is visible.
    ''' </summary>
    Private Sub frmBudgeting_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            SizeColumnsForTotals()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub frmBudgeting_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            SizeColumnsForTotals()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' SizeChanged fires for the grid control itself, which covers layout changes that do not end
    ''' in a form ResizeEnd, such as docking or splitter moves.
    ''' </summary>
    Private Sub dgBudget_SizeChanged(sender As Object, e As EventArgs) Handles dgBudget.SizeChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            SizeColumnsForTotals()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub dgBudget_Validated(sender As Object, e As EventArgs) Handles dgBudget.Validated
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    Private Sub gvBudget_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles gvBudget.RowCellClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Selecting all of the editor's text as soon as it opens means that typing replaces the
    ''' existing value instead of adding to it.
    ''' </summary>
    Private Sub gvBudget_ShownEditor(sender As Object, e As EventArgs) Handles gvBudget.ShownEditor
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            If gvBudget.ActiveEditor IsNot Nothing Then
                gvBudget.ActiveEditor.SelectAll()
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub gvBudget_RowClick(sender As Object, e As RowClickEventArgs) Handles gvBudget.RowClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Budgeting", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Unsaved work (any state but None) is offered for saving before the form closes: Yes saves
    ''' and keeps the form open when the save fails, No drops the changes, Cancel keeps the form open.
    ''' </summary>
    Private Sub frmBudgeting_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If mState <> Enums.ObjectStates.None Then
            Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save Changes")
                Case MsgBoxResult.Yes
                    ' Save is passed False here. A False return cancels the close, so the unsaved
                    ' state and the form both remain.
                    If Not Save(False) Then e.Cancel = True
                Case MsgBoxResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The clicked picture box is passed as the sender to GetNaviToolTip, which handles the help
    ''' display for it.
    ''' </summary>
    Private Sub pbMainBudgetingHelp_Click(sender As Object, e As EventArgs) Handles pbMainBudgetingHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

End Class
