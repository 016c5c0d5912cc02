' Lets worker threads read and change the invoice viewer's grid, date picker, column and toolbar
' state, and moves the viewer to the next invoice. Most helpers check InvokeRequired and, when it
' is true, call themselves again through a matching DEL_ delegate on this control's thread;
' otherwise they touch the control directly. Every method follows the same wrapper: log entry with
' its arguments under "AP.Invoice Viewer", time the body with a Stopwatch, log any fault and
' rethrow it, and log the elapsed time in Finally. The two navigation methods step dgMain's
' selection forward one row and keep mCurrentIndex in step with it, and the action method then
' opens the selected invoice.
Imports System.Data.SqlClient
Imports System.Reflection
Imports AlmeVo
Imports APClasses
Imports Abstracts
Imports CommonObjects
Imports Newtonsoft.Json
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Columns
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports CaliberData
Imports ControlsLib
Imports ControlsLib.LibHelper
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Card.ViewInfo

Partial Public Class frmInvoiceViewer
    Inherits XtraUserControl

#Region " Variables "

    'Current index displayed on the Invoice window from the datagrid
#End Region
#Region " Private functions "

#Region "Thread-safe Getters"

    ''' <summary>
    ''' Returns the picker's Value. Off the UI thread it calls itself again through DEL_GetDTPValue,
    ''' so the inner call takes the direct branch and its result comes back as Invoke's return
    ''' value.
    ''' </summary>
    Private Function GetDTPValue_THREADSAFE(ByVal dtp As DateTimePicker) As DateTime
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {dtp}, False)
        Dim dValue As DateTime
        Dim del As DEL_GetDTPValue
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dtp.InvokeRequired() Then
                del = New DEL_GetDTPValue(AddressOf GetDTPValue_THREADSAFE)
                ' Invoke belongs to this user control, not to dtp, so the re-call runs on the
                ' thread that owns the viewer.
                dValue = Invoke(del, New Object() {dtp})
            Else
                dValue = dtp.Value
            End If

            Return dValue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            ' A bare Throw keeps the original stack trace after the fault has been logged.
            Throw
        Finally
            ' Finally runs on success and on failure, so timing is always logged. A marshaled call
            ' logs twice, once for the outer call and once for the inner one.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Binds the grid to the table named "Inv" in ds. If ds has no such table, the name lookup
    ''' yields Nothing and the grid is left unbound. A null ds throws, and the exception is logged
    ''' and rethrown.
    ''' </summary>
    Private Sub SetDGDataSource_THREADSAFE(ByVal dg As DJDataGridView, ByVal ds As DataSet)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {dg, ds}, False)
        Dim del As DEL_SetDGDataSource
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired() Then
                del = New DEL_SetDGDataSource(AddressOf SetDGDataSource_THREADSAFE)
                Invoke(del, New Object() {dg, ds})
            Else
                dg.DataSource = ds.Tables("Inv")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the grid's own column collection object, not a copy. Later changes to the columns
    ''' should go through the column helpers below, which marshal each change.
    ''' </summary>
    Private Function GetDGColumns_THREADSAFE(ByVal dg As DJDataGridView) As DataGridViewColumnCollection
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {dg}, False)
        Dim cDX As DataGridViewColumnCollection
        Dim del As DEL_GetDGColumns
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired() Then
                del = New DEL_GetDGColumns(AddressOf GetDGColumns_THREADSAFE)
                cDX = Invoke(del, New Object() {dg})
            Else
                cDX = dg.Columns
            End If

            Return cDX
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function

    ''' <summary>
    ''' index must lie in 0..Columns.Count-1. For example, with 6 columns, index 6 throws
    ''' ArgumentOutOfRangeException, which is logged and rethrown.
    ''' </summary>
    Private Function GetDGColumn_THREADSAFE(ByVal dg As DJDataGridView, ByVal index As Integer) As DataGridViewColumn
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {dg, index}, False)
        Dim colDX As DataGridViewColumn
        Dim del As DEL_GetDGColumn
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired() Then
                del = New DEL_GetDGColumn(AddressOf GetDGColumn_THREADSAFE)
                colDX = Invoke(del, New Object() {dg, index})
            Else
                colDX = dg.Columns(index)
            End If

            Return colDX
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function

    ''' <summary>
    ''' When the grid reports InvokeRequired, runs the lookup through DEL_GetDGSortedColumn and
    ''' returns whatever that call yields.
    ''' </summary>
    Private Function GetDGSortedColumn_THREADSAFE(ByVal dg As DJDataGridView) As DataGridViewColumn
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {dg}, False)
        Dim colDX As DataGridViewColumn
        Dim del As DEL_GetDGSortedColumn
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired() Then
                del = New DEL_GetDGSortedColumn(AddressOf GetDGSortedColumn_THREADSAFE)
                colDX = Invoke(del, New Object() {dg})
            End If

            Return colDX
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Follows the same shape as the sorted-column getter. direction starts at SortOrder's default
    ''' value and is replaced only by the marshaled call's result.
    ''' </summary>
    Private Function GetDGSortDirection_THREADSAFE(ByVal dg As DJDataGridView) As System.Windows.Forms.SortOrder
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {dg}, False)
        Dim direction As System.Windows.Forms.SortOrder
        Dim del As DEL_GetDGSortDirection
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired() Then
                del = New DEL_GetDGSortDirection(AddressOf GetDGSortDirection_THREADSAFE)
                direction = Invoke(del, New Object() {dg})
            End If

            Return direction
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function

#End Region

#Region "Thread-safe Setters"

    ''' <summary>
    ''' Empties the grid through its own ClearDG method rather than through the Rows collection,
    ''' marshaled in the same way as the other setters.
    ''' </summary>
    Private Sub ClearDGRows_ThreadSafe(ByVal dg As DJDataGridView)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {dg}, False)
        Dim del As DEL_ClearDGRows
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired() Then
                del = New DEL_ClearDGRows(AddressOf ClearDGRows_ThreadSafe)
                Invoke(del, New Object() {dg})
            Else
                dg.ClearDG()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' rowIndex must be an existing row and colName an existing column name, or the indexers throw.
    ''' The cell is only marked as selected; CurrentCell does not move.
    ''' </summary>
    Private Sub SetDGCellSelected_THREADSAFE(ByVal dg As DJDataGridView, ByVal rowIndex As Integer, ByVal colName As String)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {dg, rowIndex, colName}, False)
        Dim del As DEL_SetDGCellSelected
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired() Then
                del = New DEL_SetDGCellSelected(AddressOf SetDGCellSelected_THREADSAFE)
                Invoke(del, New Object() {dg, rowIndex, colName})
            Else
                dg.Rows(rowIndex).Cells(colName).Selected = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' dg only decides the thread and is passed along on the re-call. The change itself is made on
    ''' col, so col should belong to dg.
    ''' </summary>
    Private Sub SetDGColumnReadOnly_THREADSAFE(ByVal dg As DJDataGridView, ByVal col As DataGridViewColumn, ByVal bReadOnly As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {dg, col, bReadOnly}, False)
        Dim del As DEL_SetDGColumnReadOnly
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired() Then
                del = New DEL_SetDGColumnReadOnly(AddressOf SetDGColumnReadOnly_THREADSAFE)
                Invoke(del, New Object() {dg, col, bReadOnly})
            Else
                col.ReadOnly = bReadOnly
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Has no InvokeRequired check: it reads tsb.Down on whatever thread calls it. ts appears only
    ''' in the entry log.
    ''' </summary>
    Private Function GetToolStripButtonChecked_THREADSAFE(ByVal ts As Bar, ByVal tsb As BarButtonItem) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {ts, tsb}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Return tsb.Down
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Writes tsb.Down directly on the calling thread. ts is used only for logging.
    ''' </summary>
    Private Sub SetToolStripButtonChecked_THREADSAFE(ByVal ts As Bar, ByVal tsb As BarButtonItem, ByVal bChecked As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {ts, tsb, bChecked}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            tsb.Down() = bChecked
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same marshaling as the read-only setter: the column's visibility changes on the
    ''' viewer's thread.
    ''' </summary>
    Private Sub SetDGColumnVisible_THREADSAFE(ByVal dg As DJDataGridView, ByVal col As DataGridViewColumn, ByVal bVisible As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {dg, col, bVisible}, False)
        Dim del As DEL_SetDGColumnVisible
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dg.InvokeRequired() Then
                del = New DEL_SetDGColumnVisible(AddressOf SetDGColumnVisible_THREADSAFE)
                Invoke(del, New Object() {dg, col, bVisible})
            Else
                col.Visible = bVisible
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

#End Region

#Region " Stop Here Functions "

    ''' <summary>
    ''' Handles fInv's NextInvoice event. It moves only when a row exists after mCurrentIndex. With
    ''' 5 rows and mCurrentIndex 3, 5 &gt; 4 holds, so the selection moves and the index becomes 4.
    ''' At index 4, 5 &gt; 5 fails and nothing happens, with no message.
    ''' </summary>
    Private Sub fInv_NextInvoice() Handles fInv.NextInvoice
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If dgMain.AllRows.Count > mCurrentIndex + 1 Then
                dgMain.SelectNextRow()
                ' The index is advanced by one rather than read back from the selection, so it
                ' stays right only if SelectNextRow moved exactly one row.
                mCurrentIndex += 1
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

#End Region

#Region " Invoice Viewer Actions "
    ''' <summary>
    ''' Selects the next grid row, resyncs mCurrentIndex from the actual selection, and opens that
    ''' invoice, passing gGuid through unchanged.
    ''' </summary>
    Private Sub NewAPOpenNextInvoiceForm(ByVal gGuid As Guid)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {gGuid}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Both guards show the same message and return without throwing, so the caller sees no
            ' failure.
            If dgMain Is Nothing Then
                XtraMessageBox.Show("There was an error loading the next invoice.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            If dgMain.AllRows Is Nothing Then
                XtraMessageBox.Show("There was an error loading the next invoice.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' On an empty grid neither branch runs, so the method returns silently.
            If dgMain.AllRows.Count > 0 Then 'at least one row in the datagrid
                ' The bound check works as in fInv_NextInvoice: with 5 rows, an index of 4 means
                ' the last row is already showing.
                If dgMain.AllRows.Count > mCurrentIndex + 1 Then 'next item is within collection
                    dgMain.SelectNextRow()
                    ' Reads the index back from the grid's selection instead of adding one, so
                    ' mCurrentIndex follows wherever SelectNextRow landed. With no selected row
                    ' the old index is kept, and the invoice is still opened.
                    If dgMain.SelectedRows.Count > 0 Then
                        mCurrentIndex = dgMain.GetRowIndex(dgMain.SelectedRows(0)) 'get index of selected rows
                    End If
                    OpenSelectedInvoice(gGuid)
                Else
                    ' At the last row the selection stays where it is and only the message is
                    ' shown.
                    XtraMessageBox.Show("You have reached the end of the list.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub


#End Region

#End Region

End Class
