' Adapts a DevExpress GridControl and its view gv to a DataGridView-style API, so callers work
' with DataGridViewRow and DataGridViewColumn objects while the grid shows a DataTable. Each
' DataRow in mSource holds its DataGridViewRow in the DGRColumnName column, and lookups find a row
' by reference comparison on that column. The row's position in mSource is then turned into a grid
' row handle with gv.GetRowHandle. When mUseLazyLoad is set, reads go to mSource directly and
' refreshes go to mVirtualServerModeSource instead of the bound view. SetProperties runs after
' binding: it sizes columns, hides the helper columns, syncs visibility with dgmain.Columns and
' applies the first-row selection rule.
Imports System.Drawing
Imports System.Windows.Forms
Imports Integrations
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid


Partial Public Class DJDataGridView
    Inherits DevExpress.XtraGrid.GridControl


    ''' <summary>
    ''' Climbs the Parent chain and returns the outermost ancestor, e.g. button in panel in form
    ''' gives the form. If(Parent, top) keeps the last non-null parent, so a control with no parent
    ''' yields Nothing, not itself.
    ''' </summary>
    Private Function GetTopParent(ByVal currentControl As Control) As Control
        Dim top As Control = Nothing

        While Not currentControl Is Nothing
            top = If(currentControl.Parent, top)
            currentControl = currentControl.Parent
        End While

        Return top
    End Function

#Region "Class Wide Variables Gridview representations of normal datagrid options"
    Public ReadOnly Property RowHeight() As Integer
        Get
            Return gv.RowHeight
        End Get
    End Property


    Public Property ColumnHeadersDefaultCellStyle() As DataGridViewCellStyle
        Get
            Return mDGVCS
        End Get
        Set(ByVal value As DataGridViewCellStyle)
            mDGVCS = value
        End Set
    End Property

    Public Property CustomDraw() As Boolean
        Get
            Return mCustomDraw
        End Get
        Set(ByVal value As Boolean)
            mCustomDraw = value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads the view's Editable property, while the setter writes
    ''' OptionsBehavior.Editable, so the two go through different members.
    ''' </summary>
    Public Property AllowUserToEditRows() As Boolean
        Get
            Return gv.Editable
        End Get
        Set(ByVal value As Boolean)
            gv.OptionsBehavior.Editable = value
        End Set
    End Property

#End Region

#Region "SelectedRows list"

    ''' <summary>
    ''' Maps each selected row handle to the DataGridViewRow stored in the hidden DGRColumnName
    ''' column. Any handle that fails, such as one with no DataRow behind it, is skipped silently,
    ''' so the list can be shorter than the selection.
    ''' </summary>
    Public ReadOnly Property SelectedRows() As List(Of DataGridViewRow)
        Get
            Dim lisrows As New List(Of DataGridViewRow)()
            For Each i As Integer In gv.GetSelectedRows()
                Try
                    lisrows.Add(DirectCast(GetDataRow(i)(DGRColumnName), DataGridViewRow))
                Catch ex As Exception
                End Try
            Next
            Return lisrows
        End Get
    End Property
#End Region


    ''' <summary>
    ''' In normal mode i is a grid row handle. In lazy mode it is used as a plain position in
    ''' mSource.Rows, so any sorting or filtering done by the grid is not applied.
    ''' </summary>
    Private Function GetDataRow(ByVal i As Integer) As DataRow
        If mUseLazyLoad = False Then
            Return gv.GetDataRow(i)
        Else
            Return mSource.Rows(i)
        End If
    End Function

    ''' <summary>
    ''' Compares by reference with Is and removes only the first match. Exit For is needed because
    ''' changing the collection inside For Each would throw on the next iteration.
    ''' </summary>
    Public Sub RemoveRow(ByVal dgr As DataGridViewRow)
        For Each dr As DataRow In mSource.Rows
            If dr(DGRColumnName) Is dgr Then
                mSource.Rows.Remove(dr)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Linear scan that returns the row's position in mSource.Rows, or -1 when no row holds this
    ''' exact DataGridViewRow object.
    ''' </summary>
    Private Function GetDataRowIndexFromDGR(ByVal dgr As DataGridViewRow) As Integer
        For Each dr As DataRow In mSource.Rows
            If dr(DGRColumnName) Is dgr Then
                Return mSource.Rows.IndexOf(dr)
            End If
        Next

        Return -1

    End Function

    ''' <summary>
    ''' Matches the DataGridViewRow stored in the view's underlying row against each table row by
    ''' reference and returns the table position, or -1.
    ''' </summary>
    Private Function GetDataRowIndexFromDRV(ByVal dgr As DataRowView) As Integer
        For Each dr As DataRow In mSource.Rows
            If dr(DGRColumnName) Is dgr.Row(DGRColumnName) Then
                Return mSource.Rows.IndexOf(dr)
            End If
        Next

        Return -1

    End Function

    ''' <summary>
    ''' Moves a row by removing it and inserting a fresh DataRow with the same values at currpos +
    ''' stepval, with 0 as the lower bound. Example: row at 3 with stepval -5 lands at 0; with
    ''' stepval +1 it is inserted at 4 after removal, one place down. A position past the end
    ''' appends the row. The copy still holds the same DataGridViewRow reference, so later lookups
    ''' keep finding it. Any exception is swallowed.
    ''' </summary>
    Public Sub MoveRow(ByVal dgr As DataGridViewRow, ByVal stepval As Integer)
        Try
            Dim rowindex As Integer = GetDataRowIndexFromDGR(dgr)

            If rowindex = -1 Then Exit Sub

            Dim drow As DataRow = mSource.Rows(rowindex)
            Dim currpos As Integer = mSource.Rows.IndexOf(drow)
            Dim itemarray As Object = drow.ItemArray
            If drow IsNot Nothing Then
                mSource.Rows.Remove(drow)
            End If

            Dim newrow As DataRow = mSource.NewRow()

            newrow.ItemArray = DirectCast(itemarray, Object())

            mSource.Rows.InsertAt(newrow, Math.Max(0, currpos + stepval))

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Refreshes whichever source is active and does nothing while mSource is Nothing.
    ''' </summary>
    Public Sub Reset()
        If mUseLazyLoad = False AndAlso mSource IsNot Nothing Then
            gv.RefreshData()
        ElseIf mUseLazyLoad AndAlso mSource IsNot Nothing Then
            mVirtualServerModeSource.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Returns the view's TopRowIndex, the visible index of the first displayed row.
    ''' </summary>
    Public ReadOnly Property FirstDisplayedScrollingRowIndex() As Integer
        Get
            Return gv.TopRowIndex
        End Get
    End Property

    Public ReadOnly Property ColumnHeadersHeight() As Integer
        Get
            Return gv.RowHeight
        End Get
    End Property

    ''' <summary>
    ''' p is in grid client coordinates. The result is a row handle taken from the hit info, not a
    ''' DataGridView row index.
    ''' </summary>
    Public Function GetRowIndexAtPoint(ByVal p As Point) As Integer
        Dim gvhi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gv.CalcHitInfo(p)
        Return gvhi.RowHandle
    End Function

    ''' <summary>
    ''' Returns a grid row handle, found by converting the row's position in mSource. A row that is
    ''' not found passes -1 to GetRowHandle.
    ''' </summary>
    Public Function GetRowIndex(ByVal dgr As DataGridViewRow) As Integer
        Return gv.GetRowHandle(GetDataRowIndexFromDGR(dgr))
    End Function

    Public Function GetRowIndex(ByVal drv As DataRowView) As Integer
        Return gv.GetRowHandle(GetDataRowIndexFromDRV(drv))
    End Function


    ''' <summary>
    ''' Returns the hit column's position in gv.Columns, not in dgmain.Columns.
    ''' </summary>
    Public Function GetColumnIndexAtPoint(ByVal p As Point) As Integer
        Dim gvhi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gv.CalcHitInfo(p)
        Return gv.Columns.IndexOf(gvhi.Column)
    End Function

    ''' <summary>
    ''' mbCreatingSource stays True for the whole run and is reset in Finally even if a step fails.
    ''' Columns are first set to non-fill width mode and best-fit. Fill mode is switched on only if
    ''' the view is wider than the summed best widths. Example: indicator 20, best widths 80, 100
    ''' and 60 with vertical lines give 20+81+101+61=263. A 400-pixel view then switches to fill,
    ''' while a 250-pixel view keeps natural widths.
    ''' </summary>
    Public Sub SetProperties()
        mbCreatingSource = True

        Try
            SetDGColWidthModeThreadSafe(Me, gv, False)

        Catch ex As Exception

        End Try
        SetDGColBestFitModeThreadSafe(Me, gv)

        Try
            'make sure gridlines don't go over the window size if the columns
            'are artificially extended or smaller, due to fill mode
            Dim rowheaderwidth As Integer = 0
            Try
                Dim gi = CType(gv.GetViewInfo(), DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo)
                If gi.ColumnsInfo.Count > 0 Then
                    ' The first ColumnsInfo entry is taken as the row indicator only when it has
                    ' no Column. Its width is added; otherwise the width is 0.
                    rowheaderwidth = If(gi.ColumnsInfo(0).Column IsNot Nothing, 0, gi.ColumnsInfo(0).Bounds.Width)
                End If
            Catch ex As Exception
            End Try

            Dim newwidth As Integer = rowheaderwidth
            ' Only an explicit False counts as no vertical lines. Default adds 1 pixel per column,
            ' like True.
            Dim colborderwidth As Integer = If(gv.OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.[False], 1, 0)
            Try
                For Each dc As DevExpress.XtraGrid.Columns.GridColumn In gv.VisibleColumns
                    newwidth += GetDGColBestWidthThreadSafe(Me, gv, dc) + colborderwidth
                Next
            Catch ex As Exception
            End Try
            Dim vr As Rectangle = gv.ViewRect
            If vr.Width > newwidth Then
                SetDGColWidthModeThreadSafe(Me, gv, True)
            End If

            ' Visibility is synced in two directions. When a dgmain column matches by Name, the
            ' grid column's visibility is copied to it. Only when no Name matches is a column
            ' matched by HeaderText against FieldName, and then the dgmain column's visibility is
            ' copied to the grid column.
            For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
                'if displaying the underlying dataset
                'then these columns should be invisible
                If gc.FieldName = DGRColumnName Or gc.FieldName = RowPropertiesColumn Then
                    gc.Visible = False
                    gc.OptionsColumn.ShowInCustomizationForm = False

                End If

                Dim bFound As Boolean = False
                For Each dgc As DataGridViewColumn In Columns
                    If dgc.Name = gc.Name Then
                        bFound = True
                        If gc.Visible = False Then
                            dgc.Visible = False
                        Else
                            dgc.Visible = True
                        End If
                        Exit For
                    End If
                Next
                If bFound = False Then
                    For Each dgc As DataGridViewColumn In Columns
                        If dgc.HeaderText = gc.FieldName Then
                            bFound = True
                            If dgc.Visible = False Then
                                gc.Visible = False
                            Else
                                gc.Visible = True

                            End If
                            Exit For
                        End If
                    Next

                End If
            Next

            ' Keeps the first currently selected row if there is one, else takes the first row in
            ' AllRows. It then clears and reselects through SelectRow, which raises
            ' SelectionChanged. Without auto-select, focus highlighting is turned off so no row
            ' looks selected.
            If mAutoSelectFirstRow Then
                If RowCount > 0 Then
                    Dim dgvrfirst As DataGridViewRow
                    If SelectedRows.Count > 0 Then
                        dgvrfirst = SelectedRows(0)
                    Else
                        dgvrfirst = AllRows(0)
                    End If
                    ClearSelection()
                    SelectRow(dgvrfirst)
                End If
            Else
                gv.ClearSelection()
                gv.OptionsSelection.EnableAppearanceFocusedRow = False
            End If
            ' Hides the helper columns again in normal mode. The string indexer is checked for
            ' Nothing, so a missing field is skipped.
            Try
                If mUseLazyLoad = False AndAlso gv.Columns IsNot Nothing Then
                    If gv.Columns(RowPropertiesColumn) IsNot Nothing Then
                        gv.Columns(RowPropertiesColumn).Visible = False
                    End If

                    If gv.Columns(DGRColumnName) IsNot Nothing Then
                        gv.Columns(DGRColumnName).Visible = False
                    End If
                End If
            Catch e As Exception
            End Try


        Catch ex As Exception
        Finally
            mbCreatingSource = False
        End Try
    End Sub

#Region "Selection Methods"
    ''' <summary>
    ''' Hiding the helper columns first keeps them hidden after rebinding; a missing column just
    ''' raises an exception that is ignored. The row is then selected and focused, and
    ''' SelectionChanged is raised without checking mbSupressEvents.
    ''' </summary>
    Public Sub SelectRow(ByVal dgvr As DataGridViewRow)
        Dim rowhandle As Integer

        Try
            If mUseLazyLoad = False Then

                gv.Columns(RowPropertiesColumn).Visible = False
                gv.Columns(DGRColumnName).Visible = False
            End If
        Catch ex As Exception
        End Try

        rowhandle = GetRowHandleOfDGVR(dgvr)
        gv.SelectRow(rowhandle)
        gv.FocusedRowHandle = rowhandle

        RaiseEvent SelectionChanged(Me, New EventArgs())

    End Sub

    ''' <summary>
    ''' Treats row handles as consecutive positions and steps from the focused handle to the next
    ''' one, without clearing other selected rows. SelectionChanged is raised even when focus is
    ''' already on the last row and nothing moved.
    ''' </summary>
    Public Sub SelectNextRow()
        Dim rowhandle As Integer = gv.FocusedRowHandle
        If gv.FocusedRowHandle < gv.RowCount - 1 Then
            gv.SelectRow(rowhandle + 1)
            gv.FocusedRowHandle = rowhandle + 1
        End If
        RaiseEvent SelectionChanged(Me, New EventArgs())
    End Sub


    ''' <summary>
    ''' mbSupressEvents is raised around the view call so that code checking the flag can ignore the
    ''' view's own selection event. SelectionChanged is not raised here.
    ''' </summary>
    Public Sub DeSelectRow(ByVal dgvr As DataGridViewRow)
        Dim rowhandle As Integer = GetRowHandleOfDGVR(dgvr)
        mbSupressEvents = True
        gv.UnselectRow(rowhandle)
        mbSupressEvents = False
    End Sub

    ''' <summary>
    ''' Adds the row to the selection under mbSupressEvents without moving focus or raising
    ''' SelectionChanged.
    ''' </summary>
    Public Sub SelectRowSilent(ByVal dgvr As DataGridViewRow)
        Dim rowhandle As Integer = GetRowHandleOfDGVR(dgvr)
        mbSupressEvents = True
        gv.SelectRow(rowhandle)
        mbSupressEvents = False
    End Sub

    Public Sub ScrollRowIntoView(ByVal dgvr As DataGridViewRow)
        Dim rowhandle As Integer = GetRowHandleOfDGVR(dgvr)
        gv.MakeRowVisible(rowhandle)
    End Sub

    ''' <summary>
    ''' Selects first, which also focuses the row, then makes sure it is scrolled into view.
    ''' </summary>
    Public Sub SelectAndScrollRow(ByVal dgvr As DataGridViewRow)
        SelectRow(dgvr)
        ScrollRowIntoView(dgvr)
    End Sub

    ''' <summary>
    ''' Converts in two steps: DataGridViewRow to its position in mSource, then to the handle the
    ''' view currently uses for that record.
    ''' </summary>
    Private Function GetRowHandleOfDGVR(ByVal dgvr As DataGridViewRow) As Integer
        Return gv.GetRowHandle(GetDataRowIndexFromDGR(dgvr))
    End Function

#End Region

    ''' <summary>
    ''' BeginSort/EndSort group the change so the view sorts once, ascending on the column at
    ''' colIndex in gv.Columns.
    ''' </summary>
    Public Sub Sort(ByVal colIndex As Integer)
        gv.BeginSort()
        gv.Columns(colIndex).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        gv.EndSort()
    End Sub


    ''' <summary>
    ''' The getter returns True only for the focused row, not for other rows in a multi-selection,
    ''' and returns False on any lookup failure. The setter moves focus to the row and does not read
    ''' the assigned value.
    ''' </summary>
    Default Public Property RowIsSelected(ByVal dgvr As DataGridViewRow) As Boolean
        Get
            Try
                Dim rowhandle As Integer = GetRowHandleOfDGVR(dgvr)
                If gv.FocusedRowHandle = rowhandle Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            Dim rowhandle As Integer = GetRowHandleOfDGVR(dgvr)

            gv.FocusedRowHandle = rowhandle
        End Set
    End Property
    ''' <summary>
    ''' Unbinds the grid in normal mode, removes all grid columns, then empties and drops mSource.
    ''' In lazy mode the virtual source is refreshed so it shows no rows. After this, RowCount in
    ''' lazy mode is 0 and AllRows is empty until a new source is set.
    ''' </summary>
    Public Sub ClearDG()
        Try
            If mUseLazyLoad = False Then
                SetDGDataSourceThreadSafe(Me, Nothing)
            End If

            gv.Columns.Clear()

            If mSource IsNot Nothing Then
                mSource.Rows.Clear()
                mSource = Nothing
            End If

            If mUseLazyLoad AndAlso mVirtualServerModeSource IsNot Nothing Then
                mVirtualServerModeSource.Refresh()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Must be paired with EndBulkLoad; BeginDataUpdate holds back view refreshes until the
    ''' matching EndDataUpdate.
    ''' </summary>
    Public Sub BeginBulkLoad()
        gv.BeginDataUpdate()
        SuspendLayout()
    End Sub

    ''' <summary>
    ''' Undoes BeginBulkLoad in reverse order. Layout resumes without an immediate pass, and
    ''' EndDataUpdate then performs the single deferred refresh.
    ''' </summary>
    Public Sub EndBulkLoad()
        ResumeLayout(False)
        gv.EndDataUpdate()
    End Sub


    Public Sub ClearSorting()
        Try
            gv.ClearSorting()
        Catch ex As Exception
        End Try
    End Sub

    Public Property Rows() As ArrayList
        Get
            Return New ArrayList()
        End Get
        Set(ByVal value As ArrayList)
        End Set
    End Property

    ''' <summary>
    ''' In normal mode, each handle from 0 to RowCount-1 is wrapped with its DataGridViewRow and
    ''' visible index, and the list is sorted with VisRowSorter. In lazy mode,
    ''' mFilteredAndSortedRows gives the order when it is set; otherwise mSource's own row order is
    ''' used.
    ''' </summary>
    Public Function GetOrderedRows() As List(Of DataGridViewRow)
        Dim li As New List(Of DataGridViewRow)
        Dim lsort As New List(Of SortingObj)
        Dim s As New VisRowSorter()

        If mUseLazyLoad = False Then
            If mSource IsNot Nothing Then
                For i As Integer = 0 To gv.RowCount - 1
                    Dim sobj As New SortingObj()
                    sobj.GridRow = DirectCast(GetDataRow(i)(DGRColumnName), DataGridViewRow)
                    sobj.RowHandle = i
                    sobj.visindex = gv.GetVisibleIndex(i)
                    lsort.Add(sobj)
                Next
            End If

            lsort.Sort(s)

            For Each sobj As SortingObj In lsort
                li.Add(sobj.GridRow)
            Next
        ElseIf mFilteredAndSortedRows IsNot Nothing Then
            For i As Integer = 0 To mFilteredAndSortedRows.Length - 1
                li.Add(DirectCast(mFilteredAndSortedRows(i)(DGRColumnName), DataGridViewRow))
            Next
        ElseIf mSource IsNot Nothing Then
            For i As Integer = 0 To mSource.Rows.Count - 1
                li.Add(DirectCast(GetDataRow(i)(DGRColumnName), DataGridViewRow))
            Next
        End If

        Return li
    End Function

    ''' <summary>
    ''' Reads handles 0 to RowCount-1 through gv.GetDataRow in both modes. The list is empty when
    ''' mSource is Nothing.
    ''' </summary>
    Public ReadOnly Property AllRows() As List(Of DataGridViewRow)
        Get
            Dim lidgr As New List(Of DataGridViewRow)
            If mSource IsNot Nothing Then
                For i As Integer = 0 To gv.RowCount - 1
                    lidgr.Add(DirectCast(gv.GetDataRow(i)(DGRColumnName), DataGridViewRow))
                Next
            End If

            Return lidgr
        End Get
    End Property

    ''' <summary>
    ''' Normal mode returns the bound DataRow for the row's handle. Lazy mode scans mSource by
    ''' reference and returns Nothing when the row is absent.
    ''' </summary>
    Public Function GetRowData(ByVal dgr As DataGridViewRow) As Object
        If mUseLazyLoad = False Then
            Return gv.GetDataRow(GetRowHandleOfDGVR(dgr))
        Else
            For Each dr As DataRow In mSource.Rows
                If dr(DGRColumnName) Is dgr Then
                    Return dr
                End If
            Next
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Normal mode returns the view's own count. Lazy mode counts every row in mSource, or 0 before
    ''' a source exists.
    ''' </summary>
    Public ReadOnly Property RowCount() As Integer
        Get
            If mUseLazyLoad = False Then
                Return gv.RowCount
            Else
                If mSource Is Nothing Then
                    Return 0
                Else
                    Return mSource.Rows.Count
                End If
            End If
        End Get
    End Property

    Public Property RowHeadersWidthSizeMode() As Integer
        Get
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public Property [ReadOnly]() As Boolean
        Get
            Return gv.OptionsBehavior.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            gv.OptionsBehavior.ReadOnly = value
        End Set
    End Property

    Public Property RowHeadersVisible() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The getter reads the view's effective IsMultiSelect, and the setter writes the option behind
    ''' it.
    ''' </summary>
    Public Property MultiSelect() As Boolean
        Get
            Return gv.IsMultiSelect
        End Get
        Set(ByVal value As Boolean)
            gv.OptionsSelection.MultiSelect = value

        End Set
    End Property

    ''' <summary>
    ''' Exposes dgmain's column collection as the design-time column list. Content serialization
    ''' makes the designer write out its items. The setter appends each column to dgmain without
    ''' clearing the columns already there.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public Property Columns() As DataGridViewColumnCollection
        Get
            Return dgmain.Columns
        End Get
        Set(ByVal value As DataGridViewColumnCollection)

            For Each dgc As DataGridViewColumn In value
                dgmain.Columns.Add(dgc)
            Next

        End Set
    End Property

    ''' <summary>
    ''' Walks the grid's visible columns in display order and takes the first dgmain column matching
    ''' by Name or by case-insensitive HeaderText/FieldName. As a side effect, that column's Tag is
    ''' set to the grid column. Grid columns with no match are left out.
    ''' </summary>
    Public ReadOnly Property VisibleColumns() As List(Of DataGridViewColumn)
        Get
            Dim lidgc As New List(Of DataGridViewColumn)
            For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gv.VisibleColumns
                For Each dgc As DataGridViewColumn In dgmain.Columns
                    If dgc.Name = gc.Name Or dgc.HeaderText.ToLower() = gc.FieldName.ToLower() Then
                        lidgc.Add(dgc)
                        dgc.Tag = gc
                        Exit For
                    End If
                Next
            Next
            Return lidgc
        End Get
    End Property

    ''' <summary>
    ''' colindex refers to a dgmain column. The change reaches grid columns whose FieldName equals
    ''' its HeaderText, the one whose AbsoluteIndex equals colindex, and gv.Columns(colindex) when
    ''' in range, so up to two different grid columns can change. mbCreatingSource is held True
    ''' during the change.
    ''' </summary>
    Public Sub SetColumnVisible(ByVal colindex As Integer, ByVal bVisible As Boolean)


        mbCreatingSource = True
        Dim colname As String = ""
        colname = Columns(colindex).HeaderText

        For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            If gc.FieldName = colname Then
                gc.Visible = bVisible
            End If
            If colindex = gc.AbsoluteIndex Then
                gc.Visible = bVisible
            End If
        Next

        If gv.Columns.Count > colindex Then
            gv.Columns(colindex).Visible = bVisible
        End If

        mbCreatingSource = False

    End Sub

    ''' <summary>
    ''' Uses the same matching as SetColumnVisible, by header text and by absolute index, but only
    ''' changes whether the column appears in the customization form. Errors are ignored.
    ''' </summary>
    Public Sub AllowColumnInColumnChooser(ByVal colindex As Integer, ByVal bAllow As Boolean)

        Dim colname As String = ""

        Try
            colname = Columns(colindex).HeaderText

            For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns

                If gc.FieldName = colname Then

                    gc.OptionsColumn.ShowInCustomizationForm = bAllow
                End If
                If colindex = gc.AbsoluteIndex Then
                    gc.OptionsColumn.ShowInCustomizationForm = bAllow
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' colIndex indexes gv.Columns directly, and editable is stored inverted as the column's
    ''' ReadOnly option.
    ''' </summary>
    Public Sub SetColumnEditable(ByVal colIndex As Integer, ByVal bEditable As Boolean)
        gv.Columns(colIndex).OptionsColumn.ReadOnly = Not bEditable
    End Sub


    Public Property Cells() As Object()
        Get
        End Get
        Set(ByVal value As Object())
        End Set
    End Property

    Public Sub ClearSelection()
        ClearDGSelectionThreadSafe(Me, gv)
    End Sub

    Public Property ColumnHeadersHeightSizeMode() As Integer
        Get
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public Property BackGroundColor() As Color
        Get
        End Get
        Set(ByVal value As Color)
        End Set
    End Property

    Public Property CellBorderStyle() As Object
        Get
            Return _CellBorderStyle
        End Get
        Set(ByVal value As Object)
            _CellBorderStyle = value
        End Set
    End Property

    Public Property AutoSizeColumnsMode() As Object
        Get
            Return _AutoSizeColumnsMode
        End Get
        Set(ByVal value As Object)
            _AutoSizeColumnsMode = value
        End Set
    End Property

    Public Property AllowUserToResizeRows() As Boolean
        Get
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Property AllowUserToResizeColumns() As Boolean
        Get
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Only an explicit True reads back as True; Default counts as not allowed.
    ''' </summary>
    Public Property AllowUserToDeleteRows() As Boolean
        Get
            Return gv.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
        End Get
        Set(ByVal value As Boolean)
            gv.OptionsBehavior.AllowDeleteRows = If(value, DevExpress.Utils.DefaultBoolean.[True], DevExpress.Utils.DefaultBoolean.[False])
        End Set
    End Property

    ''' <summary>
    ''' Default reads as False like an explicit False. The setter only ever writes True or False,
    ''' never Default.
    ''' </summary>
    Public Property AllowUserToAddRows() As Boolean
        Get
            Select Case gv.OptionsBehavior.AllowAddRows
                Case DevExpress.Utils.DefaultBoolean.[True]
                    Return True
                Case DevExpress.Utils.DefaultBoolean.[False]
                    Return False
                Case DevExpress.Utils.DefaultBoolean.Default
                    Return False
            End Select
        End Get
        Set(ByVal value As Boolean)
            Select Case value
                Case True
                    gv.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
                Case False
                    gv.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
            End Select
        End Set
    End Property

    Public Property CurrentCell() As Object
        Get
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

End Class
