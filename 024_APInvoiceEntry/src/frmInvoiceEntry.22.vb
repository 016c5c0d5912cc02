' These members let code on any thread read or change the invoice-line grid view gvILIS, its
' backing "Master" table in mLISource, and a date picker. Each method checks InvokeRequired on the
' control passed in. If the caller is on another thread, the method builds its matching delegate
' and calls itself again through the form's Invoke, so the real work runs on the UI thread.
' MethodTimeLogger wraps every body with Enter, Fault and a Stopwatch-timed Log. Failures inside
' the UI-thread work are swallowed and give a fallback value, while failures outside it are logged
' and rethrown.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports APApplicationLayer
Imports DevExpress.XtraEditors
Imports ControlsLib
Imports LoggingService

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm


#Region "ThreadSafe"
    ''' <summary>
    ''' Gives True when the picker is hidden or holds its NullDate, and otherwise only when the date
    ''' falls in range. For example, 15/6/1999 gives False, 1/1/2000 gives True, 1/1/2100 gives True
    ''' because the check is a strict greater-than, and 2/1/2100 gives False.
    ''' </summary>
    Private Function ValidateDTPInput_THREADSAFE(ByVal dtp As BMDatePickerInvoice) As Boolean
        ' A marshalled call passes through Enter and Log twice: once on the calling thread and
        ' once inside the recursive call on the UI thread.
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dtp}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dtp.InvokeRequired Then
                Dim d As New DEL_ValidateDTPInput(AddressOf ValidateDTPInput_THREADSAFE)
                ' The recursive call runs on the UI thread, and its Boolean comes back as the
                ' Object result of Invoke.
                Return Invoke(d, New Object() {dtp})
            Else
                Try
                    ' VB's And does not short-circuit, so Value and Visible are both read. A
                    ' hidden picker passes whatever date it holds.
                    If dtp.Value <> dtp.Properties.NullDate And dtp.Visible Then
                        Try
                            Dim dt As Date = dtp.Value

                            ' A value equal to #1/1/0001# is not caught by this test, so it
                            ' reaches the upper bound check and gives True.
                            If dt > #1/1/0001# And dt < #1/1/2000# Then
                                Return False
                            End If

                            If dt > #1/1/2100# Then Return False
                            Return True
                        Catch ex As Exception
                            Return False
                        End Try
                    End If
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End If
        Catch ex As Exception
            ' Only failures outside the inner Try reach here, such as an exception raised by
            ' Invoke itself. They are recorded and then rethrown to the caller.
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function
    ''' <summary>
    ''' Works on a standard DataGridView rather than the DevExpress grid. It hands back the grid's
    ''' Rows collection, or Nothing if reading it throws.
    ''' </summary>
    Private Function GetDGRows_THREADSAFE(ByVal dg As DataGridView) As DataGridViewRowCollection
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGRows(AddressOf GetDGRows_THREADSAFE)
                Return CType(Invoke(d, New Object() {dg}), DataGridViewRowCollection)
            Else
                Try
                    Return dg.Rows
                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' The dg argument only decides which thread runs the work. The count itself always comes from
    ''' gvILIS.
    ''' </summary>
    Private Function GetDGRowCount_THREADSAFE(ByVal dg As BMDataGridView) As Integer
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGRowCount(AddressOf GetDGRowCount_THREADSAFE)
                Return CType(Invoke(d, New Object() {dg}), Integer)
            Else
                Try
                    Return gvILIS.RowCount
                Catch ex As Exception
                    ' Returning Nothing from an Integer function gives 0, so a failed read looks
                    ' the same as an empty grid.
                    Return Nothing
                End Try
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' The thread check uses dg, but the row is read from gvILIS. The index is passed to GetRow as
    ''' a row handle, and any exception becomes Nothing.
    ''' </summary>
    Private Function GetDGRow_THREADSAFE(ByVal dg As GridControl, ByVal index As Integer) As Object
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, index}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGRow(AddressOf GetDGRow_THREADSAFE)
                Return Invoke(d, New Object() {dg, index})
            Else
                Try
                    Return gvILIS.GetRow(index)
                Catch ex As Exception
                    Return Nothing
                End Try

            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' Empties the rows of the "Master" table in mLISource; dg is used only for the thread check.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As BMDataGridView)
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_ClearDGRowsThreadSafe(AddressOf ClearDGRows_THREADSAFE)
                Invoke(d, New Object() {dg})
            Else
                Try
                    ' If the table is missing or clearing throws, the empty Catch hides it, and
                    ' the grid keeps whatever rows it had.
                    mLISource.Tables("Master").Rows.Clear()
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Receives a grid and a DataGridViewRow. Off the UI thread it re-enters itself through Invoke
    ''' with the same two arguments.
    ''' </summary>
    Private Sub AddDGRows_THREADSAFE(ByVal dg As GridControl, ByVal dgr As DataGridViewRow)
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, dgr}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_AddDGRowsThreadSafe(AddressOf AddDGRows_THREADSAFE)
                Invoke(d, New Object() {dg, dgr})
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Writes value into the gvILIS cell found by the column name colName at row handle rowIndex.
    ''' Lookups and writes that throw are swallowed, so a bad name or value fails silently.
    ''' </summary>
    Private Sub SetDGCellRowCellValue_THREADSAFE(ByVal dg As GridControl, ByVal rowIndex As Integer, ByVal colName As String, ByVal value As Object)
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, rowIndex, colName, value}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGCellRowCellValue(AddressOf SetDGCellRowCellValue_THREADSAFE)
                Invoke(d, New Object() {dg, rowIndex, colName, value})
            Else
                Try
                    ' gvILIS is cast to ColumnView both to find the column by name and to call
                    ' SetRowCellValue with that column object.
                    CType(gvILIS, DevExpress.XtraGrid.Views.Base.ColumnView).SetRowCellValue(rowIndex, CType(gvILIS, DevExpress.XtraGrid.Views.Base.ColumnView).Columns(colName), value)
                Catch ex As Exception
                End Try
            End If
            ' FsThemeFix sits outside the If. On a marshalled call it runs once inside the
            ' UI-thread recursion and again on the calling thread after Invoke returns.
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Moves grid focus to one cell. The row handle is set first, then the column looked up by
    ''' name.
    ''' </summary>
    Private Sub SetDGCellSelected_THREADSAFE(ByVal dg As GridControl, ByVal rowIndex As Integer, ByVal colName As String)
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, rowIndex, colName}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGCellSelected(AddressOf SetDGCellSelected_THREADSAFE)
                Invoke(d, New Object() {dg, rowIndex, colName})
            Else
                Try
                    CType(gvILIS, DevExpress.XtraGrid.Views.Base.ColumnView).FocusedRowHandle = rowIndex
                    ' If the name matches no column, this line can throw, and the empty Catch
                    ' keeps the focus change already made to the row.
                    CType(gvILIS, DevExpress.XtraGrid.Views.Base.ColumnView).FocusedColumn = CType(gvILIS, DevExpress.XtraGrid.Views.Base.ColumnView).Columns(colName)
                Catch ex As Exception
                End Try

            End If
            ' As in the cell-value setter, this runs after both branches, so a marshalled call
            ' triggers it twice.
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the ReadOnly option of one gvILIS column by name. Unlike the neighbouring setters,
    ''' it makes no FsThemeFix call.
    ''' </summary>
    Private Sub SetDGColumnReadOnly_THREADSAFE(ByVal dg As GridControl, ByVal colname As String, ByVal bReadOnly As Boolean)
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, colname, bReadOnly}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGColumnReadOnly(AddressOf SetDGColumnReadOnly_THREADSAFE)
                Invoke(d, New Object() {dg, colname, bReadOnly})
            Else
                Try
                    ' Checking for Nothing first turns an unknown column name into a silent no-op
                    ' rather than a thrown error.
                    If CType(gvILIS, DevExpress.XtraGrid.Views.Base.ColumnView).Columns(colname) IsNot Nothing Then
                        CType(gvILIS, DevExpress.XtraGrid.Views.Base.ColumnView).Columns(colname).OptionsColumn.ReadOnly = bReadOnly
                    End If
                Catch ex As Exception
                End Try

            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides one gvILIS column by name. An unknown name leaves every column unchanged.
    ''' </summary>
    Private Sub SetDGColumnVisible_THREADSAFE(ByVal dg As GridControl, ByVal colname As String, ByVal bvisible As Boolean)
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, colname, bvisible}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGColumnvisible(AddressOf SetDGColumnVisible_THREADSAFE)
                Invoke(d, New Object() {dg, colname, bvisible})
            Else
                Try
                    If CType(gvILIS, DevExpress.XtraGrid.Views.Base.ColumnView).Columns(colname) IsNot Nothing Then
                        CType(gvILIS, DevExpress.XtraGrid.Views.Base.ColumnView).Columns(colname).Visible = bvisible
                    End If
                Catch ex As Exception
                End Try
            End If
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a gvILIS column by name and returns Nothing if the lookup throws. Only that failure
    ''' path calls FsThemeFix.
    ''' </summary>
    Private Function GetDGColumn_THREADSAFE(ByVal dg As GridControl, ByVal colname As String) As GridColumn
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, colname}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGColumn(AddressOf GetDGColumn_THREADSAFE)
                Return CType(Invoke(d, New Object() {dg, colname}), GridColumn)
            Else
                Try
                    Return CType(gvILIS, DevExpress.XtraGrid.Views.Base.ColumnView).Columns(colname)
                Catch ex As Exception
                    FsThemeFix()
                    Return Nothing
                End Try

            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' Returns the Name of the given column and uses dg only for the thread check.
    ''' </summary>
    Private Function GetDGColumnName_THREADSAFE(ByVal dg As GridControl, ByVal dgc As GridColumn) As String
        MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, dgc}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_GetDGColumnName(AddressOf GetDGColumnName_THREADSAFE)
                Return CType(Invoke(d, New Object() {dg, dgc}), String)
            Else
                Try
                    ' A Nothing column throws here and lands in the Catch, which calls FsThemeFix
                    ' and returns an empty string instead.
                    Return dgc.Name
                Catch ex As Exception
                    FsThemeFix()
                    Return ""
                End Try

            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

#End Region
End Class
