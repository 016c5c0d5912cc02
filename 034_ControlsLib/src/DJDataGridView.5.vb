' Builds a DataTable that mirrors the columns of the WinForms grid dgmain and feeds it to the
' DevExpress view gv, carrying over column types, formats, read-only flags, alignments and sort
' modes. CreateRow builds that table on first use. It then appends rows that hold the cell values,
' the originating DataGridViewRow and a RowItemProperties object. The cell accessors find the
' backing DataRow from a DataGridViewRow, DataRowView or view row and read or write it, while
' per-row colour, strike-through and check-cell read-only state live in RowItemProperties. With
' lazy load on, a compiled row type and explicit grid columns are built instead of binding the
' table. The thread-safe helpers route grid access through Invoke when called off the UI thread.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports IntegrationsLib
Imports DevExpress.Utils.Win
Imports DevExpress.Utils.Frames
Imports System.Drawing.Design

Partial Public Class DJDataGridView
    Inherits DevExpress.XtraGrid.GridControl



#Region "Dynamic Type"

#End Region

    ''' <summary>
    ''' Copies obj into the new row by position, up to the smaller of the table's column count and
    ''' obj's length. A value that fails to convert, such as text going into a Date column, is
    ''' skipped and that cell stays DBNull.
    ''' </summary>
    Public Sub CreateRow(obj() As Object, dgr As DataGridViewRow)
        Try
            ' The flag is raised for the whole insert and cleared on both the success path and the
            ' failure path.
            mbCreatingRow = True
            If mSource Is Nothing Then CreateSourceObject()
            Dim drNew As DataRow
            drNew = mSource.NewRow

            For i As Integer = 0 To Math.Min(drNew.Table.Columns.Count, obj.Count()) - 1
                Try
                    drNew(i) = obj(i)
                Catch ex As Exception
                End Try
            Next

            ' Keeps the caller's DataGridViewRow inside the data row, next to the data it
            ' produced.
            drNew(DGRColumnName) = dgr

            ' Each row gets its own RowItemProperties, which SetCustomColor, DrawAsStrikeThrough
            ' and SetCellReadonly later change in place.
            Dim rip As New RowItemProperties

            drNew(RowPropertiesColumn) = rip
            ' In bound mode the reference columns are hidden again on every insert. In lazy mode
            ' they never become grid columns, because gv columns are created before those table
            ' columns are added.
            If mUseLazyLoad = False Then
                gv.Columns(RowPropertiesColumn).Visible = False
                gv.Columns(DGRColumnName).Visible = False
            End If

            mSource.Rows.Add(drNew)

            mbCreatingRow = False

        Catch ex As Exception
            mbCreatingRow = False
            ' The error is rethrown only at run time; in the designer it is swallowed.
            If Me.DesignMode = False And Me.IsDesignMode = False Then Throw
        End Try

    End Sub

    ''' <summary>
    ''' Exits in design mode and leaves mSource as Nothing. A failure anywhere sets mSource back to
    ''' Nothing, so the next CreateRow tries the whole build again.
    ''' </summary>
    Private Sub CreateSourceObject()
        Dim bHasCheckboxColumn As Boolean = False
        Try
            If Me.DesignMode = True Or Me.IsDesignMode = True Then Exit Sub
            mbCreatingSource = True
            ' With auto-select off, the focused row gets no highlight.
            If mAutoSelectFirstRow = False Then
                gv.OptionsSelection.EnableAppearanceFocusedRow = False
            End If
            mSource = New DataTable


            mCustomSorters = New ArrayList

            For Each dgc As DataGridViewColumn In GetDGColumnsThreadSafe(dgmain)

                ' Columns with a blank header get no table column and no sorter slot, so later
                ' table indexes can differ from dgmain indexes.
                If dgc.HeaderText = "" Then
                    Continue For
                End If


                ' A header of exactly "Date" is forced to the "g" format. It therefore becomes a
                ' DateTime column, gets a DateSorter and is displayed as M/d/yyyy in the second
                ' loop.
                If dgc.HeaderText = "Date" Then
                    dgc.DefaultCellStyle.Format = "g"
                End If

                mCustomSorters.Add(Nothing)
                ' Format matching ignores case. "d" and "g" both produce System.DateTime, "c2"
                ' produces Decimal only in lazy mode, and any other format or no style produces
                ' String. Non-checkbox, non-image cell types follow the same rules.
                If dgc.CellType Is GetType(DataGridViewTextBoxCell) Then
                    If dgc.HasDefaultCellStyle Then
                        If dgc.DefaultCellStyle.Format.ToLower = "d" Then
                            mSource.Columns.Add(dgc.HeaderText, GetType(Date))
                        ElseIf dgc.DefaultCellStyle.Format.ToLower = "c2" AndAlso mUseLazyLoad Then
                            mSource.Columns.Add(dgc.HeaderText, GetType(Decimal))
                        ElseIf dgc.DefaultCellStyle.Format.ToLower = "g" Then
                            mSource.Columns.Add(dgc.HeaderText, GetType(DateTime))
                        Else
                            mSource.Columns.Add(dgc.HeaderText, GetType(String))
                        End If
                    Else
                        mSource.Columns.Add(dgc.HeaderText, GetType(String))
                    End If

                ElseIf dgc.CellType Is GetType(DataGridViewCheckBoxCell) Then
                    ' The index is recorded before the add, so it equals the position of the
                    ' Boolean column about to be created.
                    mCheckboxColumnIndexes.Add(mSource.Columns.Count)
                    mSource.Columns.Add(dgc.HeaderText, GetType(Boolean))
                ElseIf dgc.CellType Is GetType(DataGridViewImageCell) Then
                    mSource.Columns.Add(dgc.HeaderText, GetType(Image))
                Else
                    If dgc.HasDefaultCellStyle Then
                        If dgc.DefaultCellStyle.Format.ToLower = "d" Then
                            mSource.Columns.Add(dgc.HeaderText, GetType(Date))
                        ElseIf dgc.DefaultCellStyle.Format.ToLower = "c2" AndAlso mUseLazyLoad Then
                            mSource.Columns.Add(dgc.HeaderText, GetType(Decimal))
                        ElseIf dgc.DefaultCellStyle.Format.ToLower = "g" Then
                            mSource.Columns.Add(dgc.HeaderText, GetType(DateTime))
                        Else
                            mSource.Columns.Add(dgc.HeaderText, GetType(String))
                        End If
                    Else
                        mSource.Columns.Add(dgc.HeaderText, GetType(String))
                    End If
                End If
            Next

            ' Lazy mode compiles a row type from the data columns, named from the top parent and
            ' this control, e.g. "frmMain _ grdOrders". Grid columns are then created by hand
            ' because the table is never bound.
            If mUseLazyLoad Then
                Dim topparent As Control = GetTopParent(Me)
                mCompiledTypeName = topparent.Name & " _ " & Me.Name

                mCompiledTypeResult = DynamicTypeBuilder.CompileResultTypeFromDataColumns(mCompiledTypeName, mSource.Columns)
                If mVirtualServerModeSource IsNot Nothing Then
                    mVirtualServerModeSource.RowType = mCompiledTypeResult.CompiledType
                End If

                For Each dc As DataColumn In mSource.Columns
                    Dim gc As New GridColumn
                    gc.FieldName = dc.ColumnName
                    gc.Caption = dc.ColumnName
                    gc.Visible = True
                    ' Only String, DateTime and Decimal can arrive here for text columns. Both "d"
                    ' and "g" columns start with the "d" format, and the second loop changes "g"
                    ' columns to M/d/yyyy. Decimal columns get no format in this block; their c2
                    ' format comes from the second loop.
                    Select Case dc.DataType
                        Case GetType(Integer)
                            gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        Case GetType(Decimal)
                        Case GetType(Double)
                            gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            gc.DisplayFormat.FormatString = "c2"
                        Case GetType(DateTime)
                            gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                            gc.DisplayFormat.FormatString = "d"
                        Case GetType(String)
                            gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                    End Select
                    ' Every data column becomes a visible grid column whose field name and caption
                    ' are the header text.
                    gv.Columns.Add(gc)
                Next

                ' The compiled-object column is added after compilation, so it is not part of the
                ' compiled type and has no grid column.
                mSource.Columns.Add(mCompiledTypeObjectColumn, GetType(Object))

            End If

            'create references 
            mSource.Columns.Add(RowPropertiesColumn, GetType(Object))
            ' The reference columns come after every data column, so data column positions follow
            ' the order of the non-blank dgmain columns.
            mSource.Columns.Add(DGRColumnName, GetType(Object))
            If mUseLazyLoad = False Then

                ' Only bound mode attaches the DataTable directly as the data source.
                SetDGDataSourceThreadSafe(Me, mSource)

            End If
            ' The second pass applies display settings. The grid column is found by dgc's position
            ' in this control's Columns collection, and the count check skips positions that gv
            ' does not have.
            For Each dgc As DataGridViewColumn In GetDGColumnsThreadSafe(dgmain)
                If dgc.HeaderText = DGRColumnName Or dgc.HeaderText = RowPropertiesColumn Then
                    dgc.Visible = False
                Else
                    If dgc.HeaderText = "" Then
                        Continue For
                    End If

                    If dgc.HeaderCell.HasStyle Then
                    End If

                    If GetDGThreadSafe(Me).Columns.IndexOf(dgc) < gv.Columns.Count() Then
                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).OptionsColumn.ReadOnly = dgc.ReadOnly
                        ' Only an editable checkbox column at index 0 becomes the check-all
                        ' column: 54 px wide, no caption and no filter. Its absolute index is kept
                        ' in mCheckAllColumn, and bHasCheckboxColumn later turns off sorting on
                        ' column 0.
                        If dgc.CellType Is GetType(DataGridViewCheckBoxCell) AndAlso (dgc.ReadOnly = False And dgc.Index = 0) Then
                            Dim gcc As GridColumn = gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc))
                            gcc.OptionsColumn.FixedWidth = True
                            gcc.Width = 54
                            gcc.Tag = False
                            mCheckAllColumn = gcc.AbsoluteIndex
                            gcc.OptionsColumn.ShowCaption = False
                            gcc.OptionsFilter.AllowFilter = False
                            bHasCheckboxColumn = True
                        End If
                        If dgc.HasDefaultCellStyle Then
                            If dgc.DefaultCellStyle.Format.ToLower = "c2" Then
                                ' The sorter slot is found by header name in mSource, which works
                                ' because table column names are the header texts. Duplicate
                                ' headers never get this far: DataTable.Columns.Add throws on the
                                ' second one, and the outer Catch rethrows.
                                mCustomSorters(mSource.Columns.IndexOf(dgc.HeaderText)) = New MoneySorter
                                ' SetCustomSortByColumn takes dgc.Index, the dgmain index, while
                                ' the format lines address gv by this control's column position.
                                SetCustomSortByColumn(dgc.Index, True)
                                gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                                gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).DisplayFormat.FormatString = "c2"
                            ElseIf dgc.DefaultCellStyle.Format.ToLower = "d" Then
                                mCustomSorters(mSource.Columns.IndexOf(dgc.HeaderText)) = New DateSorter
                                SetCustomSortByColumn(dgc.Index, True)
                                gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).DisplayFormat.FormatString = "d"
                            ElseIf dgc.DefaultCellStyle.Format.ToLower = "g" Then
                                mCustomSorters(mSource.Columns.IndexOf(dgc.HeaderText)) = New DateSorter
                                SetCustomSortByColumn(dgc.Index, True)
                                gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                ' A "g" source column is shown date-only here even though its
                                ' source format includes the time.
                                gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).DisplayFormat.FormatString = "M/d/yyyy"
                            ElseIf dgc.DefaultCellStyle.Format = "" Then

                            End If

                            ' Left maps to Near, Right to Far, and Top/Middle/Bottom to
                            ' Top/Center/Bottom. The header then copies the cell's horizontal and
                            ' vertical alignment.
                            If dgc.DefaultCellStyle.Alignment <> DataGridViewContentAlignment.NotSet Then

                                Select Case dgc.DefaultCellStyle.Alignment
                                    Case DataGridViewContentAlignment.BottomCenter
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment = VertAlignment.Bottom
                                    Case DataGridViewContentAlignment.BottomLeft
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment = VertAlignment.Bottom
                                    Case DataGridViewContentAlignment.BottomRight
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Far
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment = VertAlignment.Bottom
                                    Case DataGridViewContentAlignment.MiddleCenter
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment = VertAlignment.Center
                                    Case DataGridViewContentAlignment.MiddleLeft
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment = VertAlignment.Center
                                    Case DataGridViewContentAlignment.MiddleRight
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Far
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment = VertAlignment.Center
                                    Case DataGridViewContentAlignment.TopCenter
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment = VertAlignment.Top
                                    Case DataGridViewContentAlignment.TopLeft
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment = VertAlignment.Top
                                    Case DataGridViewContentAlignment.TopRight
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Far
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment = VertAlignment.Top
                                    Case Else
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                                        gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment = VertAlignment.Center
                                End Select
                                gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceHeader.TextOptions.HAlignment = gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.HAlignment
                                gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceHeader.TextOptions.VAlignment = gv.Columns(GetDGThreadSafe(Me).Columns.IndexOf(dgc)).AppearanceCell.TextOptions.VAlignment
                            End If
                        End If

                    End If
                End If
            Next

            ' Runs only after every grid column above has been created and configured.
            LoadViewSettings()
            If bHasCheckboxColumn = True Then
                DisableSortingForColumn(0)
            End If

            ' This inner Try keeps a failure in hiding the reference columns from ending setup
            ' after the columns are already built.
            Try
                If mUseLazyLoad = False Then
                    gv.Columns(RowPropertiesColumn).Visible = False
                    gv.Columns(DGRColumnName).Visible = False
                End If
            Catch ex As Exception

            End Try
            mbCreatingSource = False
        Catch ex As Exception
            mSource = Nothing
            mbCreatingSource = False
            If mUseLazyLoad AndAlso gv IsNot Nothing Then gv.Columns.Clear()
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Stays Nothing until the first CreateRow builds the table, and in the designer it never gets
    ''' built.
    ''' </summary>
    Public ReadOnly Property SourceTable() As DataTable
        Get
            Return mSource
        End Get
    End Property


    ''' <summary>
    ''' Only the setter does anything; the getter has no body and so returns False. Setting False
    ''' does not restore any column's sort mode.
    ''' </summary>
    Public Property CustomSort As Boolean
        Get

        End Get
        Set(value As Boolean)
            If value = True Then
                If gv IsNot Nothing Then
                    For Each gvc As GridColumn In gv.Columns
                        gvc.SortMode = ColumnSortMode.Custom
                    Next
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only switches a column to Custom. A value of False or an index beyond gv's column count is
    ''' ignored.
    ''' </summary>
    Public Sub SetCustomSortByColumn(colindex As Integer, value As Boolean)
        If value = True Then
            If gv.Columns.Count > colindex Then
                gv.Columns(colindex).SortMode = ColumnSortMode.Custom
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when the lookup fails, because the function falls through after the empty
    ''' Catch.
    ''' </summary>
    Public Function GetCellValue(dgr As DataGridViewRow, colindex As Integer) As Object
        Try
            Return mSource.Rows(GetDataRowIndexFromDGR(dgr))(colindex)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' index is treated as a view row handle and mapped to the data-source row, so the right row is
    ''' found even while the view is sorted or filtered.
    ''' </summary>
    Public Function GetCellValue(index As Integer, colindex As Integer) As Object
        Try
            Return mSource.Rows(gv.GetDataSourceRowIndex(index))(colindex)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other overloads, this one has no Try, so a bad row or column name raises an
    ''' exception to the caller.
    ''' </summary>
    Public Function GetCellValue(dgr As DataGridViewRow, colname As String) As Object
        Return mSource.Rows(GetDataRowIndexFromDGR(dgr))(colname)
    End Function

    ''' <summary>
    ''' When IsNotAdmin is set, nothing changes and no event fires. Otherwise the table is written
    ''' first, then the value is copied into CellContent if colindex is in range. Example: a
    ''' CellContent length of 3 with colindex 5 updates only the table. The Finally block raises
    ''' CellValueChanged and calls Reset even if the DirectCast fails.
    ''' </summary>
    Public Sub SetCellValue(dgr As DataGridViewRow, colindex As Integer, val As Object)

        If IsNotAdmin Then
            Exit Sub
        End If
        Dim nIndex As Integer = GetDataRowIndexFromDGR(dgr)
        mSource.Rows(nIndex)(colindex) = val
        Try
            If colindex < DirectCast(dgr, DJDataGridViewRow).CellContent.Length Then
                DirectCast(dgr, DJDataGridViewRow).CellContent(colindex) = val
            End If

        Finally
            RaiseEvent CellValueChanged(Me, New DataGridViewCellEventArgs(colindex, GetRowIndex(dgr)))
            Reset()
        End Try

    End Sub

    ''' <summary>
    ''' This overload has no admin check and does not copy the value into CellContent.
    ''' </summary>
    Public Sub SetCellValue(drv As DataRowView, colindex As Integer, val As Object)

        Dim nIndex As Integer = GetDataRowIndexFromDRV(drv)
        mSource.Rows(nIndex)(colindex) = val
        RaiseEvent CellValueChanged(Me, New DataGridViewCellEventArgs(colindex, GetRowIndex(drv)))
        Reset()


    End Sub

    ''' <summary>
    ''' Stores a per-row flag for the check cell; any lookup failure is ignored.
    ''' </summary>
    Public Sub SetCellReadonly(dgr As DataGridViewRow, val As Boolean)
        Try
            Dim ro As RowItemProperties = DirectCast(mSource.Rows(GetDataRowIndexFromDGR(dgr))(RowPropertiesColumn), RowItemProperties)
            ro.ReadOnlyCheckCell = val
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False both when the flag is unset and when the row cannot be found.
    ''' </summary>
    Public Function GetCellReadonly(dgr As DataGridViewRow) As Boolean
        Try
            Dim ro As RowItemProperties = DirectCast(mSource.Rows(GetDataRowIndexFromDGR(dgr))(RowPropertiesColumn), RowItemProperties)
            Return ro.ReadOnlyCheckCell
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes only the data row: no admin check, no CellValueChanged event and no Reset.
    ''' </summary>
    Public Sub SetCellValue(dgr As DataGridViewRow, colname As String, val As Object)
        GetRowData(dgr)(colname) = val
    End Sub

    ''' <summary>
    ''' Reads the RowItemProperties object that CreateRow stored in the row.
    ''' </summary>
    Private Function GetRowPropertiesFromDGR(dgr As DataGridViewRow) As RowItemProperties
        Return GetRowData(dgr)(RowPropertiesColumn)
    End Function

    ''' <summary>
    ''' Any lookup failure is swallowed, so an unknown row is left without a colour.
    ''' </summary>
    Public Sub SetCustomColor(dgr As DataGridViewRow, col As Color)
        Try
            GetRowPropertiesFromDGR(dgr).CustomColor = col
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' As with SetCustomColor, a row that cannot be resolved is silently skipped.
    ''' </summary>
    Public Sub DrawAsStrikeThrough(dgr As DataGridViewRow, val As Boolean)
        Try
            GetRowPropertiesFromDGR(dgr).DrawAsStrikeThrough = val
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the default Color value when the row or its properties cannot be read.
    ''' </summary>
    Public Function GetCustomColor(dgr As DataGridViewRow) As Color
        Try
            Return GetRowPropertiesFromDGR(dgr).CustomColor
        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Off the UI thread, it calls itself again through Invoke and returns the same instance; it
    ''' returns Nothing if that call throws.
    ''' </summary>
    Private Function GetDGThreadSafe(ByVal dg As DJDataGridView) As DJDataGridView
        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_GetDG(AddressOf GetDGThreadSafe)
                Return DirectCast(dg.Invoke(d, New Object() {dg}), DJDataGridView)
            Else
                Return dg
            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' In single-select mode, multi-select is turned on for the ClearSelection call and then turned
    ''' off again.
    ''' </summary>
    Private Sub ClearDGSelectionThreadSafe(ByVal dg As DJDataGridView, ByVal gv As GridView)
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_ClearSelectionDG(AddressOf ClearDGSelectionThreadSafe)
                dg.Invoke(d, New Object() {dg, gv})
            Else
                If gv.IsMultiSelect Then
                    gv.ClearSelection()
                Else
                    gv.OptionsSelection.MultiSelect = True
                    gv.ClearSelection()
                    gv.OptionsSelection.MultiSelect = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Binding runs on the UI thread, and any exception is swallowed, so a failed bind leaves the
    ''' grid's data source unchanged without raising an error.
    ''' </summary>
    Private Sub SetDGDataSourceThreadSafe(ByVal dg As DJDataGridView, ByVal dt As Object)
        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGDataSource(AddressOf SetDGDataSourceThreadSafe)
                dg.Invoke(d, New Object() {dg, dt})
            Else
                dg.DataSource = dt
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
