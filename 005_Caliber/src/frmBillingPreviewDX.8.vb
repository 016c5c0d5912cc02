' Lets background threads work safely with the billing preview grids by marshalling each grid
' action or read onto the form's UI thread. Every method checks InvokeRequired; off the UI thread
' it wraps itself in a matching delegate and calls Me.Invoke, which runs the same method again on
' the thread that owns the form, where the grid work actually happens. Each call is timed with a
' Stopwatch and reported to LoggingService.MethodTimeLogger: Enter on the way in, Fault before any
' exception is rethrown, and Log from Finally. The MethodInfo handed to the logger is found by
' reflection from the method name and its exact parameter types.
Imports System.ComponentModel
Imports Alerts.Shared
Imports CaliberCore.EF
Imports CaliberCore.Interfaces
Imports DevExpress.Data
Imports DevExpress.Utils.MVVM
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout.Customization
Imports DevExpress.XtraSpellChecker.Forms
Imports iTextSharp.text.pdf.parser

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Empties dgMain's row collection from any thread; the off-thread call blocks until the UI
    ''' thread has finished the clear.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE()
        Const methodName As String = NameOf(ClearDGRows_THREADSAFE)
        ' GetMethod matches on name plus the exact parameter type array (empty here), so that
        ' array must change whenever the signature changes, or the lookup finds no method for
        ' Enter, Fault and Log.
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), "AR.Billing Preview", False)
        Dim del As DEL_ClearDGRows
        ' Started before the thread check, so a marshalled call's elapsed time includes the wait
        ' for the UI thread and the inner call's own run.
        Dim sw = Stopwatch.StartNew()

        Try
            ' InvokeRequired is True only when the caller is not on the thread that created
            ' dgMain's handle.
            If dgMain.InvokeRequired = True Then
                del = New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                ' Me.Invoke is synchronous: it re-enters this method on the form's thread, where
                ' InvokeRequired is False, and returns only after the inner call ends. The
                ' Enter/Log pair is therefore recorded twice for one marshalled call, once per
                ' thread.
                Me.Invoke(del)
                ' Exit Sub still runs the Finally block, so the outer call logs its timing before
                ' returning.
                Exit Sub

            End If
            ' On a grid bound through DataSource, Rows.Clear raises InvalidOperationException,
            ' which the Catch logs and rethrows.
            dgMain.Rows.Clear()
        Catch ex As Exception
            ' Control.Invoke rethrows an exception from the UI-thread call on the calling thread,
            ' so a marshalled failure reaches this Catch twice and Fault is logged at both levels.
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), ex)
            ' Bare Throw keeps the original stack trace for the caller.
            Throw
        Finally
            sw.Stop()
            ' Runs on every exit path (normal, early Exit Sub or exception), so each Enter is
            ' paired with a Log.
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Sub

    ''' <summary>
    ''' Removes one row through the grid's own RemoveRow on the UI thread; unlike the methods that
    ''' hard-code dgMain, it works on whichever grid is passed.
    ''' </summary>
    Private Sub RemoveDGRow_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgr As DataGridViewRow)
        Const methodName As String = NameOf(RemoveDGRow_THREADSAFE)
        ' Unlike the parameterless methods, this Enter overload also receives the argument values
        ' in an object array, in parameter order.
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow)}, Nothing), "AR.Billing Preview", New Object() {dg, dgr}, False)

        Dim del As DEL_RemoveDGRow
        Dim sw = Stopwatch.StartNew()

        Try
            ' The thread check is on dg, but Invoke goes through the form, so dg must belong to
            ' the same UI thread as the form.
            If dg.InvokeRequired = True Then
                del = New DEL_RemoveDGRow(AddressOf RemoveDGRow_THREADSAFE)
                ' The arguments after the delegate are passed positionally and must match
                ' DEL_RemoveDGRow's parameter order.
                Me.Invoke(del, dg, dgr)
                Exit Sub

            End If

            ' Nothing for dg or dgr fails here or at the InvokeRequired check with
            ' NullReferenceException, which is logged and rethrown.
            dg.RemoveRow(dgr)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try


    End Sub


    ''' <summary>
    ''' Sets the ReadOnly flag of one cell. Only the row is passed, so the thread check uses dgMain
    ''' and assumes the row belongs to a grid on that thread.
    ''' </summary>
    Private Sub SetDGCellReadOnly_THREADSAFE(ByVal dgr As DataGridViewRow, ByVal cellIndex As Integer, ByVal bReadonly As Boolean)
        Const methodName As String = NameOf(SetDGCellReadOnly_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataGridViewRow), GetType(Integer), GetType(Boolean)}, Nothing), "AR.Billing Preview", New Object() {dgr, cellIndex, bReadonly}, False)

        Dim del As DEL_SetCellReadOnly
        Dim sw = Stopwatch.StartNew()

        Try
            If dgMain.InvokeRequired = True Then
                del = New DEL_SetCellReadOnly(AddressOf SetDGCellReadOnly_THREADSAFE)
                ' The three arguments are boxed into Invoke's parameter array and unboxed into the
                ' inner call in this order.
                Me.Invoke(del, dgr, cellIndex, bReadonly)
                Exit Sub

            End If
            ' cellIndex is zero-based; a value below zero or at or beyond the row's cell count
            ' raises ArgumentOutOfRangeException.
            dgr.Cells(cellIndex).ReadOnly = bReadonly

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataGridViewRow), GetType(Integer), GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataGridViewRow), GetType(Integer), GetType(Boolean)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Sub

    ''' <summary>
    ''' Suspends dgMain's layout so that a batch of row changes does not relayout after each one; it
    ''' should be paired with DGMainResumeLayout_THREADSAFE, or layout stays suspended.
    ''' </summary>
    Private Sub DGMainSuspendLayout_THREADSAFE()
        Const methodName As String = NameOf(DGMainSuspendLayout_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), "AR.Billing Preview", False)

        Dim del As DEL_DGMainSuspendLayout
        Dim sw = Stopwatch.StartNew()

        Try
            If dgMain.InvokeRequired = True Then
                del = New DEL_DGMainSuspendLayout(AddressOf DGMainSuspendLayout_THREADSAFE)
                Me.Invoke(del)
                Exit Sub

            End If
            ' Layout suspension nests per control, so every SuspendLayout call needs its own
            ' ResumeLayout call.
            dgMain.SuspendLayout()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Sub

    ''' <summary>
    ''' Counterpart of DGMainSuspendLayout_THREADSAFE, marshalled the same way so that both calls
    ''' happen on the UI thread.
    ''' </summary>
    Private Sub DGMainResumeLayout_THREADSAFE()
        Const methodName As String = NameOf(DGMainResumeLayout_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), "AR.Billing Preview", False)

        Dim del As DEL_DGMainResumeLayout
        Dim sw = Stopwatch.StartNew()

        Try
            If dgMain.InvokeRequired = True Then
                del = New DEL_DGMainResumeLayout(AddressOf DGMainResumeLayout_THREADSAFE)
                Me.Invoke(del)
                Exit Sub

            End If
            ' The parameterless ResumeLayout also performs any layout that was deferred while
            ' suspended.
            dgMain.ResumeLayout()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Sub
    ''' <summary>
    ''' Binds dgMain to the given table on the UI thread, which data binding requires because it
    ''' rebuilds columns and rows.
    ''' </summary>
    Private Sub SetDGDataSource_THREADSAFE(ByVal ddt As DataTable)
        Const methodName As String = NameOf(SetDGDataSource_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataTable)}, Nothing), "AR.Billing Preview", New Object() {ddt}, False)

        Dim del As DEL_SetDGDataSource
        Dim sw = Stopwatch.StartNew()

        Try
            If dgMain.InvokeRequired = True Then
                del = New DEL_SetDGDataSource(AddressOf SetDGDataSource_THREADSAFE)
                ' The table itself is passed across threads, not a copy, so the caller should not
                ' change it while the grid is binding.
                Me.Invoke(del, ddt)
                Exit Sub

            End If
            ' Passing Nothing removes the current binding and leaves dgMain without bound rows.
            dgMain.DataSource = ddt

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataTable)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataTable)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Sub

    ''' <summary>
    ''' Repaints dgMain on the UI thread, for use after a background thread has changed its data.
    ''' </summary>
    Private Sub RefreshDG_THREADSAFE()
        Const methodName As String = NameOf(RefreshDG_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), "AR.Billing Preview", False)

        Dim del As DEL_RefreshDG
        Dim sw = Stopwatch.StartNew()

        Try
            If dgMain.InvokeRequired = True Then
                del = New DEL_RefreshDG(AddressOf RefreshDG_THREADSAFE)
                Me.Invoke(del)
                Exit Sub

            End If
            ' Refresh invalidates the control and redraws it at once instead of waiting for the
            ' next paint message.
            dgMain.Refresh()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the grid it is given. In both branches the result is the same reference; the
    ''' off-thread branch adds a blocking round trip to the UI thread.
    ''' </summary>
    Private Function GetDG_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView) As ControlsLib.DJDataGridView
        Const methodName As String = NameOf(GetDG_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView)}, Nothing), "AR.Billing Preview", New Object() {dg}, False)

        Dim retDG As ControlsLib.DJDataGridView = Nothing
        Dim del As DEL_GetDG
        Dim sw = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired = True Then
                del = New DEL_GetDG(AddressOf GetDG_THREADSAFE)
                ' Invoke returns Object, so the result is cast back to the grid type; the cast
                ' cannot fail because the inner call returns dg.
                retDG = CType(Me.Invoke(del, dg), ControlsLib.DJDataGridView)

            Else
                retDG = dg

            End If
            ' The return value is fixed before Finally runs, so the timing log does not change
            ' what the caller gets.
            Return retDG
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Function


    ''' <summary>
    ''' Returns the row's position in dg.Rows, read on the UI thread.
    ''' </summary>
    Private Function GetDGRIndex_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgr As DataGridViewRow) As Integer
        Const methodName As String = NameOf(GetDGRIndex_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow)}, Nothing), "AR.Billing Preview", New Object() {dg, dgr}, False)

        ' Assigning Nothing to an Integer gives 0, which is overwritten in both branches.
        Dim ind As Integer = Nothing
        Dim del As DEL_GetDGRIndex
        Dim sw = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired = True Then
                del = New DEL_GetDGRIndex(AddressOf GetDGRIndex_THREADSAFE)
                ' The boxed Integer from Invoke is converted back with CInt.
                ind = CInt(Me.Invoke(del, dg, dgr))

            Else
                ' IndexOf returns -1 when dgr is not in this grid, for example after it was
                ' removed, so callers must check for -1 before using the value as an index.
                ind = dg.Rows.IndexOf(dgr)

            End If
            Return ind
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Function

    ''' <summary>
    ''' Reads the row's Tag on the UI thread and returns it as Object; callers cast it to the type
    ''' they stored there.
    ''' </summary>
    Private Function GetDGRTag_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgr As DataGridViewRow) As Object
        Const methodName As String = NameOf(GetDGRTag_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow)}, Nothing), "AR.Billing Preview", New Object() {dg, dgr}, False)

        Dim dgrt As Object = Nothing
        Dim del As DEL_GetDGRTag
        Dim sw = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired = True Then
                del = New DEL_GetDGRTag(AddressOf GetDGRTag_THREADSAFE)
                dgrt = Me.Invoke(del, dg, dgr)

            Else
                ' Tag is Nothing when nothing was stored on the row, and that Nothing is returned
                ' as it is.
                dgrt = dgr.Tag

            End If
            Return dgrt
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Function

    ''' <summary>
    ''' Reads one cell value, addressed by row and column index, through the grid's own
    ''' GetCellValue, on the UI thread.
    ''' </summary>
    Private Function GetDGCellValue_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgr As DataGridViewRow, ByVal index As Integer) As Object
        Const methodName As String = NameOf(GetDGCellValue_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow), GetType(Integer)}, Nothing), "AR.Billing Preview", New Object() {dg, dgr, index}, False)

        Dim cv As Object = Nothing
        Dim del As DEL_GetDGCellValue
        Dim sw = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired = True Then
                del = New DEL_GetDGCellValue(AddressOf GetDGCellValue_THREADSAFE)
                ' Invoke hands back the inner call's Object unchanged, so the value keeps whatever
                ' type GetCellValue produced.
                cv = Me.Invoke(del, dg, dgr, index)

            Else
                cv = dg.GetCellValue(dgr, index)

            End If
            Return cv
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow), GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow), GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Function

    ''' <summary>
    ''' Returns the grid's AllRows list, built on the UI thread.
    ''' </summary>
    Private Function GetDGRows_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView) As List(Of DataGridViewRow)
        Const methodName As String = NameOf(GetDGRows_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView)}, Nothing), "AR.Billing Preview", New Object() {dg}, False)

        Dim dgr As List(Of DataGridViewRow) = Nothing
        Dim del As DEL_GetDGRows
        Dim sw = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired = True Then
                del = New DEL_GetDGRows(AddressOf GetDGRows_THREADSAFE)
                ' The list object built on the UI thread is handed back by reference; reading its
                ' rows later from another thread goes through them directly, not through these
                ' wrappers.
                dgr = CType(Me.Invoke(del, dg), List(Of DataGridViewRow))

            Else
                dgr = dg.AllRows

            End If
            Return dgr
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Function

    ''' <summary>
    ''' Gets the combo-box cell of a row by column name. The name is resolved against dgMain's
    ''' columns even when dg is a different grid, so the column index comes from dgMain.
    ''' </summary>
    Private Function GetDGComboCell_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView, ByVal dgrow As DataGridViewRow, ByVal colName As String) As DataGridViewComboBoxCell
        Const methodName As String = NameOf(GetDGComboCell_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow), GetType(String)}, Nothing), "AR.Billing Preview", New Object() {dg, dgrow, colName}, False)

        Dim dgrcb As DataGridViewComboBoxCell = Nothing
        Dim del As DEL_GetDGComboCell
        Dim sw = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired = True Then
                del = New DEL_GetDGComboCell(AddressOf GetDGComboCell_THREADSAFE)
                dgrcb = CType(Me.Invoke(del, dg, dgrow, colName), DataGridViewComboBoxCell)

            Else
                ' If no column has this name, the lookup yields Nothing and reading Index fails;
                ' if the cell is not a combo-box cell, CType raises InvalidCastException. Both are
                ' logged and rethrown.
                dgrcb = CType(dgrow.Cells(dgMain.Columns(colName).Index), DataGridViewComboBoxCell)

            End If
            Return dgrcb
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow), GetType(String)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(ControlsLib.DJDataGridView), GetType(DataGridViewRow), GetType(String)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Function

    ''' <summary>
    ''' Same as GetDGComboCell_THREADSAFE but addressed by column index, and typed on the base
    ''' DataGridView, so it also accepts grids that are not DJDataGridView.
    ''' </summary>
    Private Function GetDGComboCellBYINDEX_THREADSAFE(ByVal dg As DataGridView, ByVal dgrow As DataGridViewRow, ByVal index As Integer) As DataGridViewComboBoxCell
        Const methodName As String = NameOf(GetDGComboCellBYINDEX_THREADSAFE)
        ' The reflection key here uses GetType(DataGridView), matching this method's base-typed
        ' first parameter, not the DJDataGridView used elsewhere.
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataGridView), GetType(DataGridViewRow), GetType(Integer)}, Nothing), "AR.Billing Preview", New Object() {dg, dgrow, index}, False)

        Dim dgrcb As DataGridViewComboBoxCell = Nothing
        Dim del As DEL_GetDGComboCellBYINDEX
        Dim sw = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired = True Then
                del = New DEL_GetDGComboCellBYINDEX(AddressOf GetDGComboCellBYINDEX_THREADSAFE)
                dgrcb = CType(Me.Invoke(del, dg, dgrow, index), DataGridViewComboBoxCell)

            Else
                ' index counts cells in the row, from zero; an out-of-range index or a cell that
                ' is not a combo box raises an exception.
                dgrcb = CType(dgrow.Cells(index), DataGridViewComboBoxCell)

            End If
            Return dgrcb
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataGridView), GetType(DataGridViewRow), GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataGridView), GetType(DataGridViewRow), GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Function


    ''' <summary>
    ''' Fetches the row at a zero-based position on the UI thread; it pairs with
    ''' GetDGRIndex_THREADSAFE, which maps a row back to its position.
    ''' </summary>
    Private Function GetDGRow_THREADSAFE(ByVal dg As DataGridView, ByVal index As Integer) As DataGridViewRow
        Const methodName As String = NameOf(GetDGRow_THREADSAFE)
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataGridView), GetType(Integer)}, Nothing), "AR.Billing Preview", New Object() {dg, index}, False)

        Dim dgrow As DataGridViewRow = Nothing
        Dim del As DEL_GetDGRow
        Dim sw = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired = True Then
                del = New DEL_GetDGRow(AddressOf GetDGRow_THREADSAFE)
                dgrow = CType(Me.Invoke(del, dg, index), DataGridViewRow)

            Else
                ' An index below zero or at or beyond Rows.Count raises
                ' ArgumentOutOfRangeException; a row count taken earlier on another thread may be
                ' stale by the time this runs.
                dgrow = dg.Rows(index)

            End If
            Return dgrow

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataGridView), GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(methodName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {GetType(DataGridView), GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Function


End Class
