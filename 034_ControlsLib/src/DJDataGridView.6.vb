' Wraps a DevExpress grid view (gv) so that it behaves like a WinForms DataGridView. View events
' are re-raised as DataGridView-style events that carry the column's AbsoluteIndex and the row
' handle. The thread-safe helpers marshal width and best-fit calls onto the control's thread by
' invoking themselves again through a delegate. Column moves, width changes, filtering, grouping
' and find-panel toggles are copied into the Columns collection and saved with SaveViewSettings,
' except while mbCreatingSource is set. Row styling, row hiding and lazy-load drawing read per-row
' objects and values from mSource, and disposal releases the view and the cached strikeout font.
Imports DevExpress.XtraEditors.Drawing
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Partial Public Class DJDataGridView
    Inherits DevExpress.XtraGrid.GridControl

#Region " Save Properties"

#End Region

#Region " Events "

    ''' <summary>
    ''' Shadows the base Click so that listeners receive a DataGridViewCellMouseEventArgs holding
    ''' the hit column and row, not the plain mouse arguments.
    ''' </summary>
    Public Shadows Event Click As ClickEventHandler

#End Region

#Region "Functions that fix thread errors"

    ''' <summary>
    ''' Off the UI thread, this re-calls itself synchronously on the control's thread with the same
    ''' arguments. On the UI thread it best-fits every column of the view. Exceptions are swallowed,
    ''' so a failure leaves the widths as they were.
    ''' </summary>
    Private Sub SetDGColBestFitModeThreadSafe(ByVal dg As DJDataGridView, ByVal dgv As GridView)
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGColBestFitWidthMode(AddressOf SetDGColBestFitModeThreadSafe)
                Dim args() = {dg, dgv}
                dg.Invoke(d, args)
            Else
                dgv.BestFitColumns()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same marshaling pattern, and on the UI thread sets ColumnAutoWidth, which makes the
    ''' view stretch its columns to fill its width when True.
    ''' </summary>
    Private Sub SetDGColWidthModeThreadSafe(ByVal dg As DJDataGridView, ByVal dgv As GridView, ByVal bColumnAutoWidth As Boolean)
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGColWidthMode(AddressOf SetDGColWidthModeThreadSafe)
                Dim args() = {dg, dgv, bColumnAutoWidth}
                dg.Invoke(d, args)
            Else
                dgv.OptionsView.ColumnAutoWidth = bColumnAutoWidth
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' No return type is declared, so the result is an Object: the boxed best width of col measured
    ''' on the UI thread, or Nothing if anything throws, because the function then ends without a
    ''' Return.
    ''' </summary>
    Private Function GetDGColBestWidthThreadSafe(ByVal dg As DJDataGridView, ByVal dgv As GridView, ByVal col As GridColumn)

        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGColBestWidth(AddressOf GetDGColBestWidthThreadSafe)
                Dim args() = {dg, dgv, col}
                Return dg.Invoke(d, args)
            Else
                Return col.GetBestWidth
            End If

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the width of the display rectangle read on the UI thread, or 600 when the Invoke or
    ''' the read throws.
    ''' </summary>
    Private Function GetDGDisplayWidthThreadSafe(ByVal dg As DJDataGridView) As Integer

        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGDisplayWidth(AddressOf GetDGDisplayWidthThreadSafe)
                Dim args() = {dg}
                Return dg.Invoke(d, args)
            Else
                Return dg.DisplayRectangle.Width
            End If

        Catch ex As Exception
        End Try
        Return 600
    End Function
    ''' <summary>
    ''' Same pattern as the display-width helper, but returns the full control Width, again falling
    ''' back to 600 on any exception.
    ''' </summary>
    Private Function GetWidthThreadSafe(ByVal dg As DJDataGridView) As Integer

        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_GetWidthThreadSafe(AddressOf GetWidthThreadSafe)
                Dim args() = {dg}
                Return dg.Invoke(d, args)
            Else
                Return dg.Width
            End If

        Catch ex As Exception
        End Try
        Return 600
    End Function
    ''' <summary>
    ''' Takes a WinForms DataGridView rather than this grid, and returns its Columns collection, or
    ''' Nothing when an exception is swallowed.
    ''' </summary>
    Private Function GetDGColumnsThreadSafe(ByVal dg As DataGridView) As DataGridViewColumnCollection
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGColumns(AddressOf GetDGColumnsThreadSafe)
                Dim args() = {dg}
                Return dg.Invoke(d, args)
            Else
                Return dg.Columns
            End If
        Catch ex As Exception
        End Try
    End Function

#End Region

#Region " GridView Property "

#End Region

#Region " GridView Event Handlers "

    Private Sub gv_CalcPreviewText(sender As Object, e As CalcPreviewTextEventArgs) Handles gv.CalcPreviewText

    End Sub

    Private Sub gv_CalcRowHeight(sender As Object, e As RowHeightEventArgs) Handles gv.CalcRowHeight

    End Sub
    ''' <summary>
    ''' Someone edited a cell (checkbox changed)
    ''' </summary>
    ''' <param name="e">The cell</param>
    Private Sub gv_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles gv.CellValueChanged
        ' The column is identified by AbsoluteIndex, its position in gv.Columns regardless of
        ' display order, and the view's row handle is passed through unchanged as the row index.
        RaiseEvent CellValueChanged(Me, New DataGridViewCellEventArgs(e.Column.AbsoluteIndex, e.RowHandle))
    End Sub
    ''' <summary>
    ''' CellValueChanging fires while the editor is still open. For Boolean edits the value is
    ''' written to the bound row unless mbManualSetValue is set. CloseEditor then commits it, so
    ''' each checkbox toggle is reported at once without leaving the cell.
    ''' </summary>
    Private Sub gv_CellValueChanging(sender As Object, e As CellValueChangedEventArgs) Handles gv.CellValueChanging
        Dim drv As DataRowView

        If e.Column.ColumnType Is GetType(String) Then

        Else
            ' In non-string columns only Boolean values, that is checkbox edits,
            ' are written back and committed.
            If TypeOf e.Value Is Boolean Then

                If mbManualSetValue = False Then
                    ' Casting the result to DataRowView relies on the view being bound to a
                    ' DataTable or DataView.
                    drv = gv.GetRow(e.RowHandle)
                    SetCellValue(drv, e.Column.AbsoluteIndex, e.Value)
                End If

                gv.CloseEditor()
                RaiseEvent CellValueChanged(Me, New DataGridViewCellEventArgs(e.Column.AbsoluteIndex, e.RowHandle))
            End If
        End If

    End Sub

    ''' <summary>
    ''' A single handler serves four layout events, so any column move, resize, regroup or filter
    ''' change is saved.
    ''' </summary>
    Private Sub gv_ColumnPositionChanged(sender As Object, e As EventArgs) Handles gv.EndGrouping, gv.ColumnFilterChanged, gv.ColumnPositionChanged, gv.ColumnWidthChanged
        ' Skipped while the source is being built, so creating columns does not overwrite the
        ' saved settings.
        If mbCreatingSource Then Exit Sub
        Try
            For Each col As GridColumn In gv.Columns
                ' Guards against view columns whose AbsoluteIndex has no counterpart in Columns.
                If Columns.Count > col.AbsoluteIndex Then
                    If Columns(col.AbsoluteIndex).Visible <> col.Visible Then
                        Columns(col.AbsoluteIndex).Visible = col.Visible
                    End If
                End If

            Next
            SaveViewSettings()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub gv_Layout(sender As Object, e As EventArgs) Handles gv.Layout
        If mbCreatingSource Then Exit Sub
        ' Layout fires often, so settings are saved only when the find panel's visibility actually
        ' flips; mLastFindShownValue holds the last seen state.
        If mLastFindShownValue <> gv.IsFindPanelVisible Then
            mLastFindShownValue = gv.IsFindPanelVisible
            SaveViewSettings()
        End If
    End Sub


    ''' <summary>
    ''' Only columns with a numeric display format of "c2" (any case) that are not DateTime get new
    ''' text: the raw source value passed through FormatCurrency with 2 decimals. For example,
    ''' 1234.5 shows as "$1,234.50" under en-US culture. In lazy-load mode with a filtered or sorted
    ''' set, the row comes from mFilteredAndSortedRows at ListSourceRowIndex instead of
    ''' mSource.Rows. Any exception leaves the view's default text.
    ''' </summary>
    Private Sub gv_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles gv.CustomColumnDisplayText
        Try
            If mSource Is Nothing Then Exit Sub

            If mUseLazyLoad Then
                'we have a filtered or sorted set of data
                If mFilteredAndSortedRows IsNot Nothing Then
                    If (e.Column.DisplayFormat.FormatString <> "" AndAlso e.Column.DisplayFormat.FormatType = FormatType.Numeric AndAlso e.Column.DisplayFormat.FormatString.ToLower = "c2") And e.Column.ColumnType.FullName <> "System.DateTime" Then
                        'These change back to original data type on the gridview after filtering is applied
                        e.DisplayText = FormatCurrency(mFilteredAndSortedRows(e.ListSourceRowIndex)(e.Column.AbsoluteIndex), 2)
                    End If
                Else
                    If (e.Column.DisplayFormat.FormatString <> "" AndAlso e.Column.DisplayFormat.FormatType = FormatType.Numeric AndAlso e.Column.DisplayFormat.FormatString.ToLower = "c2") And e.Column.ColumnType.FullName <> "System.DateTime" Then
                        'These change back to original data type on the gridview after filtering is applied
                        e.DisplayText = FormatCurrency(mSource.Rows(e.ListSourceRowIndex)(e.Column.AbsoluteIndex), 2)
                    End If
                End If
                Return
            End If

            If (e.Column.DisplayFormat.FormatString <> "" AndAlso e.Column.DisplayFormat.FormatType = FormatType.Numeric AndAlso e.Column.DisplayFormat.FormatString.ToLower = "c2") And e.Column.ColumnType.FullName <> "System.DateTime" Then
                'These change back to original data type on the gridview after filtering is applied
                e.DisplayText = FormatCurrency(mSource.Rows(e.ListSourceRowIndex)(e.Column.AbsoluteIndex), 2)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Detaches the Handles-wired CustomRowFilter, so rows are no longer hidden by their stored
    ''' DataGridViewRow.Visible flag; nothing here attaches it again.
    ''' </summary>
    Public Sub DisableCustomRowFilter()
        RemoveHandler Me.gv.CustomRowFilter, AddressOf gv_CustomRowFilter
    End Sub
    ''' <summary>
    ''' Each source row carries a DataGridViewRow object in the mDGRColumn column. A row whose flag
    ''' is False is forced hidden with Handled = True. A visible row leaves Handled unset, so the
    ''' view's own filtering still decides.
    ''' </summary>
    Private Sub gv_CustomRowFilter(ByVal sender As Object, ByVal e As RowFilterEventArgs) Handles gv.CustomRowFilter
        If mSource Is Nothing Then Exit Sub
        Try
            ' ElementAtOrDefault yields Nothing for an out-of-range row, and the following Item
            ' call then throws into the empty Catch, so that row keeps the default filtering.
            If CType(mSource.AsEnumerable.ElementAtOrDefault(e.ListSourceRow).Item(Me.mDGRColumn), DataGridViewRow).Visible = False Then
                e.Visible = False
                e.Handled = True
            Else
                e.Visible = True
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Only the stored flags change. Hidden rows reappear once the view runs CustomRowFilter again.
    ''' </summary>
    Public Sub SetAllRowsVisible()
        If mSource Is Nothing Then Exit Sub
        Try
            For Each dr As DataRow In mSource.Rows
                CType(dr.Item(mDGRColumn), DataGridViewRow).Visible = True
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub gv_DoubleClick(sender As Object, e As EventArgs) Handles gv.DoubleClick
        If gv.GetSelectedCells IsNot Nothing AndAlso gv.GetSelectedRows.Count > 0 Then
            ' Reports column 0 and the first selected row handle, not the cell under the pointer.
            RaiseEvent CellDoubleClick(Me, New DataGridViewCellEventArgs(0, gv.GetSelectedRows(0)))
        End If
    End Sub
    Private Sub gv_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles gv.RowCellClick
        'RowCellClicked is fired for every click for keyboard navigation so ignore if nothing is selected
        If gv.GetSelectedCells IsNot Nothing AndAlso gv.GetSelectedRows.Count > 0 Then
            ' CellMouseClick is raised before CellClick, and both carry the column's AbsoluteIndex
            ' and the row handle.
            RaiseEvent CellMouseClick(Me, New DataGridViewCellMouseEventArgs(e.Column.AbsoluteIndex, e.RowHandle, e.X, e.Y, New MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta)))
            RaiseEvent CellClick(Me, New DataGridViewCellEventArgs(e.Column.AbsoluteIndex, e.RowHandle))
        End If
    End Sub
    Private Sub gv_RowClick(sender As Object, e As RowClickEventArgs) Handles gv.RowClick
        ' Raised on every row click, even when mbSupressEvents is set. SelectionChangedByUser also
        ' passes the clicked row handle.
        RaiseEvent SelectionChanged(Me, New EventArgs)
        RaiseEvent SelectionChangedByUser(Me, e.RowHandle)
    End Sub
    ''' <summary>
    ''' A strikeout font shared by all rows. It is rebuilt only when the row font's name or size
    ''' changes, and it is disposed when the control is disposed.
    ''' </summary>
    Private mStrikeFont As Font
    Private Sub gv_RowStyle(sender As Object, e As RowStyleEventArgs) Handles gv.RowStyle
        If mCustomDraw = True Then
            Try
                ' Negative handles are skipped because they do not map to a data row that holds
                ' RowItemProperties.
                If e.RowHandle > -1 Then
                    Dim itemprops As RowItemProperties = CType(GetDataRow(e.RowHandle).Item(RowPropertiesColumn), RowItemProperties)
                    ' A CustomColor other than Transparent takes precedence, so strike-through
                    ' applies only to rows without a custom color.
                    If itemprops.CustomColor <> Color.Transparent Then
                        e.Appearance.GradientMode = LinearGradientMode.Horizontal
                        e.Appearance.GradientMode = LinearGradientMode.Vertical
                        e.HighPriority = True
                        ' HighPriority lets the row appearance override selection colours. It is
                        ' turned off for the first selected row when focused-row appearance is
                        ' enabled, so that row still shows as selected.
                        If SelectedRows.Count > 0 AndAlso SelectedRows.Item(0) Is GetDataRow(e.RowHandle).Item(DGRColumnName) AndAlso gv.OptionsSelection.EnableAppearanceFocusedRow Then e.HighPriority = False
                        ' For dark text, every channel below 125 as with black (0,0,0), the
                        ' gradient runs from the existing back colour to the custom colour. For
                        ' lighter text such as white (255,255,255) the custom colour becomes the
                        ' start colour and the old back colour the end.
                        If e.Appearance.ForeColor.R < 125 And e.Appearance.ForeColor.G < 125 And e.Appearance.ForeColor.B < 125 Then
                            e.Appearance.BackColor2 = itemprops.CustomColor
                        Else
                            e.Appearance.BackColor2 = e.Appearance.BackColor
                            e.Appearance.BackColor = itemprops.CustomColor
                        End If
                    ElseIf itemprops.DrawAsStrikeThrough = True Then
                        Dim f As Font = e.Appearance.Font
                        If mStrikeFont Is Nothing OrElse mStrikeFont.Name <> f.Name OrElse mStrikeFont.Size <> f.Size Then
                            If mStrikeFont IsNot Nothing Then mStrikeFont.Dispose()
                            mStrikeFont = New Font(f.FontFamily, f.Size, FontStyle.Strikeout)
                        End If
                        e.Appearance.Font = mStrikeFont
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub gv_CustomDrawCell(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs) Handles gv.CustomDrawCell

        Try
            If mCustomDraw = False Then
                ' Only lazy-load checkbox columns are painted by hand, and only when custom
                ' drawing is off. Every other cell uses the default drawing.
                If mUseLazyLoad And mCheckboxColumnIndexes.Contains(e.Column.AbsoluteIndex) Then
                    Dim checked As Boolean = False
                    Try
                        ' The value is read from mSource through the data source index of the row
                        ' handle, not the handle itself, so sorting in the view does not shift it.
                        checked = mSource.Rows(CType(sender, GridView).GetDataSourceRowIndex(e.RowHandle))(e.Column.AbsoluteIndex)
                    Finally
                        'This checkbox must be a three state checkbox set to not have a third state setting to draw a checked ckeckbox
                        DrawCheckBox(e.Graphics, e.Bounds, checked)
                        ' The Finally block draws a checkbox even when the read throws, as with a
                        ' DBNull that cannot convert to Boolean, showing it unchecked. The
                        ' exception then reaches the outer Catch.
                        e.Handled = True
                    End Try
                Else
                    e.DefaultDraw()
                End If
            Else
                e.DefaultDraw()
            End If
        Catch ex As Exception
            e.DefaultDraw()
        End Try

    End Sub
    Private Sub gv_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gv.SelectionChanged
        ' Programmatic selection changes are silenced while mbSupressEvents is set.
        If mbSupressEvents Then Exit Sub
        'Recall just raises the public exposed events
        RaiseEvent SelectionChanged(Me, New EventArgs)
    End Sub
    Private Sub DJDataGridView_Click(sender As Object, e As DXMouseEventArgs) Handles MyBase.Click
        Try
            ' A click outside any cell leaves hi.Column as Nothing, and the exception is
            ' swallowed, so Click is raised only for clicks that hit a column.
            Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gv.CalcHitInfo(New Point(CType(e, MouseEventArgs).X, CType(e, MouseEventArgs).Y))
            RaiseEvent Click(Me, New DataGridViewCellMouseEventArgs(hi.Column.AbsoluteIndex, hi.RowHandle, CType(e, MouseEventArgs).X, CType(e, MouseEventArgs).Y, New MouseEventArgs(CType(e, MouseEventArgs).Button, CType(e, MouseEventArgs).Clicks, CType(e, MouseEventArgs).X, CType(e, MouseEventArgs).Y, CType(e, MouseEventArgs).Delta)))
        Catch ex As Exception

        End Try
    End Sub
    Public Function GetRowDisplayRectangle(ByVal rowDisplayIndex As Integer, ByVal bcutoverflow As Boolean) As Rectangle
        Try
            Return New Rectangle(0, 0, 1, 1)
        Catch ex As Exception

        End Try
    End Function
    Private Sub DJDataGridView_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        Try
            ' gv is set to Nothing after disposal so that later code can see it is gone.
            If Not gv Is Nothing Then
                gv.Dispose()
                gv = Nothing
            End If
            If mStrikeFont IsNot Nothing Then
                mStrikeFont.Dispose()
                mStrikeFont = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DJDataGridView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Creates the data source on first load only if none has been assigned yet.
        If mSource Is Nothing Then
            CreateSourceObject()
        End If
    End Sub
    Private Sub DJDataGridView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Reapplies SetProperties on every resize.
        SetProperties()
    End Sub
    Private Sub DJDataGridView_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
    End Sub


    Private Sub gv_ShowingPopupEditForm(ByVal sender As Object, ByVal e As ShowingPopupEditFormEventArgs) Handles gv.ShowingPopupEditForm

    End Sub

    Private Sub gv_CustomDrawRowPreview(ByVal sender As Object, ByVal e As RowObjectCustomDrawEventArgs) Handles gv.CustomDrawRowPreview

    End Sub
    Private Sub gv_MeasurePreviewHeight(ByVal sender As Object, ByVal e As RowHeightEventArgs) Handles gv.MeasurePreviewHeight

    End Sub

#End Region

End Class
