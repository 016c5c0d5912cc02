' Nested helper types and view event handlers for the XtraGrid-based grid control. VisRowSorter
' and ColumnSorter order row wrappers and columns by visible index, and RowItemProperties holds
' per-row color, strike-through and check-cell lock flags. gv_MouseDown drives checkbox columns: a
' left click on a bare Boolean header toggles every row through SetCellValue, with the column's
' Tag remembering the header's last state, and a click in such a cell toggles one row. The other
' handlers re-raise view events as the control's own SelectionChanged, Scroll and
' ShowCustomizationForm events, guarded by the mbSupressEvents and mbCreatingRow flags.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports System.Data

Partial Public Class DJDataGridView
    Inherits DevExpress.XtraGrid.GridControl



    ''' <summary>
    ''' Sorts SortingObj items ascending by visindex; equal indices compare as 0, and List.Sort is
    ''' unstable, so such items may end up in either order.
    ''' </summary>
    Private Class VisRowSorter
        Implements IComparer(Of SortingObj)

        Public Function Compare(ByVal x As SortingObj, ByVal y As SortingObj) As Integer Implements System.Collections.Generic.IComparer(Of SortingObj).Compare
            ' Comparing with > and < rather than subtracting avoids integer overflow for indices
            ' near Integer.MinValue or MaxValue.
            If x.visindex > y.visindex Then
                Return 1
            ElseIf x.visindex < y.visindex Then
                Return -1
            Else
                Return 0
            End If
        End Function 'Compare
    End Class

    ''' <summary>
    ''' Pairs a row wrapper with its view row handle and its visible position, the only key
    ''' VisRowSorter reads.
    ''' </summary>
    Private Class SortingObj
        Public GridRow As DataGridViewRow
        Public RowHandle As Integer
        Public visindex As Integer
    End Class

    ''' <summary>
    ''' Orders DataGridViewColumns by the VisibleIndex of the XtraGrid GridColumn kept in each
    ''' column's Tag; a column with no tagged GridColumn sorts before every tagged one, and two
    ''' untagged columns compare equal.
    ''' </summary>
    Private Class ColumnSorter
        Implements IComparer(Of DataGridViewColumn)

        Public Function Compare(ByVal x As DataGridViewColumn, ByVal y As DataGridViewColumn) As Integer Implements System.Collections.Generic.IComparer(Of DataGridViewColumn).Compare
            Try

                Dim gc1 As DevExpress.XtraGrid.Columns.GridColumn = Nothing
                Dim gc2 As DevExpress.XtraGrid.Columns.GridColumn = Nothing
                If x IsNot Nothing AndAlso x.Tag IsNot Nothing Then
                    ' CType throws if Tag holds anything other than a GridColumn; the Catch then
                    ' reports the pair as equal instead of aborting the sort.
                    gc1 = CType(x.Tag, DevExpress.XtraGrid.Columns.GridColumn)
                End If
                If y IsNot Nothing AndAlso y.Tag IsNot Nothing Then
                    gc2 = CType(y.Tag, DevExpress.XtraGrid.Columns.GridColumn)
                End If

                If gc1 IsNot Nothing Then
                    If gc2 IsNot Nothing Then
                        ' Example: VisibleIndex 3 against 1 returns 1, so x goes after y; a hidden
                        ' XtraGrid column has VisibleIndex -1 and so sorts ahead of visible ones.
                        If gc1.VisibleIndex > gc2.VisibleIndex Then
                            Return 1
                        ElseIf gc1.VisibleIndex < gc2.VisibleIndex Then
                            Return -1
                        Else
                            Return 0
                        End If
                    Else
                        ' Tagged x against untagged y returns 1, placing untagged columns first.
                        Return 1
                    End If
                Else
                    If gc2 IsNot Nothing Then
                        Return -1
                    Else
                        Return 0
                    End If
                End If

            Catch ex As Exception
                Return 0
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Immutable pairing of a data-source index with a view row handle, fixed in the constructor.
    ''' </summary>
    Private Class SortHelper
        Private mDSIndex As Integer
        Private mRowHandle As Integer

        Sub New(ByVal iDSIndex As Integer, ByVal iRowHandle As Integer)
            mDSIndex = iDSIndex
            mRowHandle = iRowHandle
        End Sub

        Public ReadOnly Property DSIndex() As Integer
            Get
                Return mDSIndex
            End Get
        End Property

        Public ReadOnly Property RowHandleIndex() As Integer
            Get
                Return mRowHandle
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Per-row flags; a new instance has a Transparent color, no strike-through and an unlocked
    ''' check cell. gv_MouseDown reads ReadOnlyCheckCell before toggling a row's checkbox.
    ''' </summary>
    Private Class RowItemProperties
        Private mCustomColor As Color
        Private mDrawAsStrikeThrough As Boolean
        Private mReadOnlyCheckCell As Boolean

        Sub New()
            mCustomColor = Color.Transparent
            mDrawAsStrikeThrough = False
            mReadOnlyCheckCell = False
        End Sub

        Public Property CustomColor() As Color
            Get
                Return mCustomColor
            End Get
            Set(ByVal value As Color)
                mCustomColor = value
            End Set
        End Property

        Public Property DrawAsStrikeThrough() As Boolean
            Get
                Return mDrawAsStrikeThrough
            End Get
            Set(ByVal value As Boolean)
                mDrawAsStrikeThrough = value
            End Set
        End Property

        Public Property ReadOnlyCheckCell() As Boolean
            Get
                Return mReadOnlyCheckCell
            End Get
            Set(ByVal value As Boolean)
                mReadOnlyCheckCell = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Every press first clears AllowGridPopupMenu; only a right click on a column header sets it
    ''' back to True. The hit test then picks the header, cell or fallback branch.
    ''' </summary>
    Private Sub gv_MouseDown(sender As Object, e As MouseEventArgs) Handles gv.MouseDown
        AllowGridPopupMenu = False

        gv.OptionsSelection.EnableAppearanceFocusedRow = True

        Dim hi = gv.CalcHitInfo(New Point(e.X, e.Y))
        If hi.InColumn AndAlso e.Button = System.Windows.Forms.MouseButtons.Left Then
            'Is selected row...select or deselect all rows
            Dim gc = hi.Column

            ' Check-all applies only to an editable Boolean column with filtering off and caption
            ' hidden, a bare checkbox header.
            If gc.ColumnType Is GetType(Boolean) AndAlso Not gc.ReadOnly Then
                If Not gc.OptionsFilter.AllowFilter Then
                    If Not gc.OptionsColumn.ShowCaption Then

                        ' Listeners get CheckingAllStarted, and DoEvents lets pending messages run
                        ' before the possibly long loop.
                        RaiseEvent CheckingAllStarted()
                        Application.DoEvents()

                        ' The loop runs over this copy, not AllRows itself, while SetCellValue
                        ' changes rows.
                        Dim newRows As New ArrayList
                        For Each dr In AllRows
                            newRows.Add(dr)
                        Next

                        For Each dr As DataGridViewRow In newRows
                            ' gc.Tag holds the header's last state. With Tag True, every row,
                            ' locked ones included, is set to False; with Tag False, only unlocked
                            ' rows are set True. Example: three rows, one locked, Tag False: two
                            ' rows become checked and Tag turns True; the next click unchecks all
                            ' three.
                            If Not GetRowPropertiesFromDGR(dr).ReadOnlyCheckCell Or gc.Tag Then
                                SetCellValue(dr, gc.AbsoluteIndex, Not gc.Tag) 'checkbox column
                            End If
                        Next

                        ' Flipping Tag makes the next header click do the opposite.
                        gc.Tag = Not gc.Tag

                        RaiseEvent CheckingAllEnded()
                        Application.DoEvents()
                    End If
                End If
            End If
        ElseIf hi.InRowCell Then
            ' Same column conditions as the header branch; a click in such a cell toggles just
            ' that row unless its check cell is locked.
            If (Not hi.Column.ReadOnly) AndAlso hi.Column.ColumnType Is GetType(Boolean) AndAlso (Not hi.Column.OptionsFilter.AllowFilter) AndAlso (Not hi.Column.OptionsColumn.ShowCaption) Then
                Dim dr As Integer = hi.RowHandle
                Dim dt As DataRow = GetDataRow(dr)
                ' The DataRow's DGRColumnName field holds the DataGridViewRow wrapper that
                ' GetCellValue, SetCellValue and the row property lookup take.
                Dim row As DataGridViewRow = CType(dt(Me.DGRColumnName), DataGridViewRow)

                If Not GetRowPropertiesFromDGR(row).ReadOnlyCheckCell Then
                    ' mbManualSetValue stays True across the set, two DoEvents passes and a 100 ms
                    ' sleep, so code run by those queued messages sees it set.
                    mbManualSetValue = True
                    SetCellValue(row, hi.Column.AbsoluteIndex, Not GetCellValue(row, hi.Column.AbsoluteIndex))
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(100)
                    Application.DoEvents()
                    mbManualSetValue = False
                End If
            ElseIf e.Button = MouseButtons.Right Then
                ' A right click on a row for which Me(row) is False calls SelectRow first;
                ' otherwise the row is left alone.
                Dim dr As Integer = hi.RowHandle
                Dim dt As DataRow = GetDataRow(dr)
                Dim row As DataGridViewRow = CType(dt(Me.DGRColumnName), DataGridViewRow)

                If Not Me(row) Then
                    SelectRow(row)
                End If
            Else
                ' Any other press in a row cell is re-raised as the control's MouseDown.
                RaiseEvent MouseDown(sender, e)
            End If
        ElseIf hi.InColumn AndAlso e.Button = System.Windows.Forms.MouseButtons.Right Then
            'column header popup menu
            AllowGridPopupMenu = True
        End If
    End Sub
    Private Sub gv_MouseUp(sender As Object, e As MouseEventArgs) Handles gv.MouseUp
    End Sub

    ''' <summary>
    ''' Ignored while mbSupressEvents or mbCreatingRow is set. Otherwise the focused-row highlight
    ''' is switched on when AutoSelectFirstRow is True or some row is already selected, and the
    ''' newly focused row is selected before SelectionChanged is raised.
    ''' </summary>
    Private Sub gv_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gv.FocusedRowChanged
        If Not mbSupressEvents AndAlso Not mbCreatingRow Then
            If Not AutoSelectFirstRow Then
                If gv.SelectedRowsCount > 0 Then
                    gv.OptionsSelection.EnableAppearanceFocusedRow = True
                End If
            Else
                gv.OptionsSelection.EnableAppearanceFocusedRow = True
            End If

            gv.SelectRow(e.FocusedRowHandle)

            RaiseEvent SelectionChanged(sender, New EventArgs)
        End If
    End Sub

    Private Sub gv_HiddenEditor(sender As Object, e As EventArgs) Handles gv.HiddenEditor
    End Sub

    Private Sub gv_HideCustomizationForm(sender As Object, e As EventArgs) Handles gv.HideCustomizationForm
    End Sub

    Private Sub gv_FilterEditorCreated(sender As Object, e As DevExpress.XtraGrid.Views.Base.FilterControlEventArgs) Handles gv.FilterEditorCreated
    End Sub

    Private Sub gv_ShowCustomizationForm(sender As Object, e As EventArgs) Handles gv.ShowCustomizationForm
        ' The cast assumes the customization form is an XtraForm; the caption is set before
        ' listeners see the event.
        If gv.CustomizationForm IsNot Nothing Then
            CType(gv.CustomizationForm, DevExpress.XtraEditors.XtraForm).Text = "Column Chooser"
        End If
        RaiseEvent ShowCustomizationForm(sender, e)
    End Sub

    Private Sub gv_TopRowChanged(sender As Object, e As EventArgs) Handles gv.TopRowChanged
        ' TopRowChanged carries no scroll details, so Scroll is raised with a fixed
        ' ScrollEventType.First and value 0; handlers cannot read the real position from these
        ' arguments.
        RaiseEvent Scroll(Me, New System.Windows.Forms.ScrollEventArgs(System.Windows.Forms.ScrollEventType.First, 0)) 'use the close enough, just to get the event raised (SU811700)
    End Sub

    Private Sub gv_SubstituteSortInfo(sender As Object, e As DevExpress.Data.SubstituteSortInfoEventArgs) Handles gv.SubstituteSortInfo
    End Sub


    ''' <summary>
    ''' Signatures for the control's events and private helper calls; the public ones take WinForms
    ''' DataGridView argument types although the control is built on XtraGrid.
    ''' </summary>
    Public Delegate Sub AfterSortedEventHandler()
    Public Delegate Sub CellClickEventHandler(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
    Public Delegate Sub CellDoubleClickEventHandler(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
    Public Delegate Sub CellMouseClickEventHandler(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
    Public Delegate Sub CellValueChangedEventHandler(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
    Public Delegate Sub CellValueChangingEventHandler(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs, ByVal newvalue As Object)
    Public Delegate Sub CheckingAllEndedEventHandler()
    Public Delegate Sub CheckingAllStartedEventHandler()
    Public Delegate Sub ClickEventHandler(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
    Public Delegate Sub ColumnHeaderMouseClickEventHandler(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
    Private Delegate Sub DEL_ClearSelectionDG(ByVal dg As DJDataGridView, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView)
    Private Delegate Function DEL_GetDG(ByVal dg As DJDataGridView) As DJDataGridView
    Private Delegate Function DEL_GetDGColBestWidth(ByVal dg As DJDataGridView, ByVal dgv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal col As DevExpress.XtraGrid.Columns.GridColumn) As Object
    Private Delegate Function DEL_GetDGColumns(ByVal dg As DataGridView) As DataGridViewColumnCollection
    Private Delegate Function DEL_GetDGDisplayWidth(ByVal dg As DJDataGridView) As Integer
    Private Delegate Function DEL_GetWidthThreadSafe(ByVal dg As DJDataGridView) As Integer
    Private Delegate Sub DEL_SetDGColBestFitWidthMode(ByVal dg As DJDataGridView, ByVal dgv As DevExpress.XtraGrid.Views.Grid.GridView)
    Private Delegate Sub DEL_SetDGColWidthMode(ByVal dg As DJDataGridView, ByVal dgv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal bColumnAutoWidth As Boolean)
    Private Delegate Sub DEL_SetDGDataSource(ByVal dg As DJDataGridView, ByVal dt As Object)
    Public Delegate Sub MouseDownEventHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
    Public Delegate Sub ScrollEventHandler(ByVal sender As Object, ByVal e As ScrollEventArgs)
    Public Delegate Sub SelectionChangedByUserEventHandler(ByVal sender As Object, ByVal rowhandle As Integer)
    Public Delegate Sub SelectionChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ShowCustomizationFormEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub SortCompareEventHandler(ByVal sender As Object, ByVal e As DataGridViewSortCompareEventArgs)
    Public Delegate Sub SortedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub StartSortingEventHandler()
    Public Delegate Sub ViewSettingsLoadingEventHandler()
    Public Delegate Sub ViewSettingsSavingEventHandler()

End Class 'DJDataGridView


Public Class MoneySorter

End Class

Public Class DateSorter

End Class
