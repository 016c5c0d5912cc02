Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Threading
Imports APClasses.Vendor
Imports CommonClasses
Imports Caliber.Exceptions
Imports Caliber.StaticObjects
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports iTextSharp.text.pdf
Imports ThemeTools
Imports APApplicationLayer
Imports Caliber.AP.BLL
Imports LoggingService
Imports Serilog

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Fields"

#End Region


#Region "Control Thread Safe"

    'Delegate for the thread safe method.
    Private Delegate Sub DEL_SetInvoiceEntryComboBoxSelectedItem(ByVal cmb As Object, ByVal item As Object)

    ''' <summary>
    ''' This method changes the selected item of a caliber combo box in a thread-safe way.
    ''' </summary>
    ''' <param name="cmb">Combo box Control to be changed</param>
    ''' <param name="item">Item object to select</param>
    Private Sub SetInvoiceEntryComboBoxSelectedItem_THREADSAFE(ByVal cmb As Object, ByVal item As Object)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb, item}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' cmb is typed as Object, so InvokeRequired, SelectedItem and the other members are
            ' resolved late at run time. Passing anything that lacks them raises a
            ' MissingMemberException, which the Catch logs and rethrows.
            If cmb.InvokeRequired Then
                Dim d As New DEL_SetInvoiceEntryComboBoxSelectedItem(AddressOf SetInvoiceEntryComboBoxSelectedItem_THREADSAFE)
                ' This is the form's own Invoke, not the combo box's. It blocks until the UI
                ' thread finishes, and it re-enters this method there, so Enter, Log and any Fault
                ' are written twice for one call.
                Invoke(d, New Object() {cmb, item})
            Else
                cmb.SelectedItem = item
            End If
        Catch ex As Exception
            ' The fault is logged before Throw. Throw keeps the original stack, so callers see the
            ' same exception the control raised.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            ' This runs in the Finally, so duration is logged on failure too. On the marshaled
            ' path the outer figure includes the wait. For example, 40 ms queued plus 5 ms of work
            ' on the UI thread logs 5 inside and about 45 here.
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    'Delegate for the thread safe method.
    Private Delegate Sub DEL_SetInvoiceEntryComboBoxSelectedIndex(ByVal cmb As Object, ByVal Index As Integer)

    ''' <summary>
    ''' This method changes the selected item of a caliber combo box in a thread-safe way.
    ''' </summary>
    ''' <param name="cmb">Combo box Control to be changed</param>
    ''' <param name="Index">Index of the item to be selected</param>
    Private Sub SetInvoiceEntryComboBoxSelectedIndex_THREADSAFE(ByVal cmb As Object, ByVal Index As Integer)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb, Index}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If cmb.InvokeRequired Then
                Dim d As New DEL_SetInvoiceEntryComboBoxSelectedIndex(AddressOf SetInvoiceEntryComboBoxSelectedIndex_THREADSAFE)
                Invoke(d, New Object() {cmb, Index})
            Else
                cmb.SelectedIndex = Index
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The delegate signature must match SetComboSelectedItem_THREADSAFE exactly, or the AddressOf
    ''' below will not compile.
    ''' </summary>
    Private Delegate Sub DEL_SetComboBoxSelectedItem(ByVal cmb As Object, ByVal item As Object)
    Private Sub SetComboSelectedItem_THREADSAFE(ByVal cmb As Object, ByVal item As Object)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb, item}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If cmb.InvokeRequired Then
                Dim d As New DEL_SetComboBoxSelectedItem(AddressOf SetComboSelectedItem_THREADSAFE)
                Invoke(d, New Object() {cmb, item})
            Else
                cmb.SelectedItem = item
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Because this overload is typed to BMComboBox, its member calls bind early, unlike the
    ''' Object-typed helpers.
    ''' </summary>
    Private Delegate Sub DEL_SetComboBoxSelectedIndex(ByVal cmb As ControlsLib.BMComboBox, ByVal index As Integer)
    Private Sub SetComboSelectedIndex_THREADSAFE(ByVal cmb As ControlsLib.BMComboBox, ByVal index As Integer)
        ' The Integer index is boxed into the argument array only for logging. The typed value is
        ' what gets marshaled.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb, index}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If cmb.InvokeRequired Then
                Dim d As New DEL_SetComboBoxSelectedIndex(AddressOf SetComboSelectedIndex_THREADSAFE)
                Invoke(d, New Object() {cmb, index})
            Else
                cmb.SelectedIndex = index
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The delegate parameters must match AddAndSelectComboItem_THREADSAFE so that Invoke can pass
    ''' the array through unchanged.
    ''' </summary>
    Private Delegate Sub DEL_AddItemAndSelectToComboBox(ByVal cmb As ControlsLib.BMComboBox, ByVal str As String)

    Private Sub AddAndSelectComboItem_THREADSAFE(ByVal cmb As ControlsLib.BMComboBox, ByVal str As String)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb, str}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If cmb.InvokeRequired Then
                Dim d As New DEL_AddItemAndSelectToComboBox(AddressOf AddAndSelectComboItem_THREADSAFE)
                Invoke(d, {cmb, str})
            Else
                ' The Contains check keeps a repeated string from being added twice. If it is
                ' already present, it is only selected.
                If Not cmb.Items.Contains(str) Then cmb.Items.Add(str)
                cmb.SelectedItem = str
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' This method add an item to a caliber combo box in a thread-safe way.
    ''' </summary>
    ''' <param name="cmb">Combo box Control to be changed</param>
    ''' <param name="item">Item to add this combo box</param>
    Private Delegate Sub DEL_AddObjectToComboBox(ByVal cmb As Object, ByVal item As Object)
    Private Sub AddObjectToComboBox_THREADSAFE(ByVal cmb As Object, ByVal item As Object)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb, item}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If cmb.InvokeRequired Then
                Dim d As New DEL_AddObjectToComboBox(AddressOf AddObjectToComboBox_THREADSAFE)
                Invoke(d, New Object() {cmb, item})
            Else
                ' Unlike AddAndSelectComboItem_THREADSAFE, this adds without checking, so the same
                ' item can appear more than once.
                cmb.Items.Add(item)
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    'Delegate for the thread safe method
    Private Delegate Function DEL_GetComboBoxSelectedItem(ByVal cmb As Object) As Object
    Private Function GetComboSelectedItemTHREADSAFE(ByVal cmb As Object) As Object
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If cmb.InvokeRequired Then
                Dim e As New DEL_GetComboBoxSelectedItem(AddressOf GetComboSelectedItemTHREADSAFE)
                ' The result of the UI-thread call comes back through Invoke as an Object and is
                ' returned unchanged.
                Return Invoke(e, {cmb})
            Else
                ' This inner Try swallows a failing SelectedItem getter. Control falls through to
                ' Return Nothing, so callers get Nothing both when nothing is selected and when
                ' the read failed.
                Try
                    Return cmb.SelectedItem
                Catch ex As Exception
                    ' If _logger is still Nothing here, the exception from this line escapes to
                    ' the outer Catch, where it is logged as a fault and rethrown.
                    _logger.ForContext("MethodName", MethodBase.GetCurrentMethod.Name).Warning(ex, ex.Message)
                End Try
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
        ' This line is reached only when the inner Catch swallowed a getter failure.
        Return Nothing
    End Function

    Private Delegate Function DEL_GetGridLookupComboBoxItems(ByVal cmb As InvoiceEntryGridLookup) As List(Of Object)

    ''' <summary>
    ''' This thread-safe function is used for getting a caliber combo boxes data source from a new thread
    ''' </summary>
    ''' <param name="cmb">The combo box control that owns the datasource.</param>
    ''' <returns>The Datasource of the caliber combo box</returns>
    Private Function GetGridLookupComboBoxItemsTHREADSAFE(ByVal cmb As InvoiceEntryGridLookup) As List(Of Object)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If cmb.InvokeRequired Then
                Dim D As New DEL_GetGridLookupComboBoxItems(AddressOf GetGridLookupComboBoxItemsTHREADSAFE)
                ' Invoke returns Object. The late conversion to List(Of Object) fails at run time
                ' if cmb.Items is of another type.
                Return Invoke(D, New Object() {cmb})
            Else
                Return cmb.Items
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' The return type must match GetComboBoxItemsTHREADSAFE, because Invoke's Object result is
    ''' converted back to this collection type.
    ''' </summary>
    Private Delegate Function DEL_GetComboBoxItems(ByVal cmb As InvoiceEntryComboBox) As DevExpress.XtraEditors.Repository.ComboBoxItemCollection

    ''' <summary>
    ''' This thread-safe function is used for getting a caliber combo boxes data source from a new thread
    ''' </summary>
    ''' <param name="cmb">The combo box control that owns the datasource.</param>
    ''' <returns>The Datasource of the caliber combo box</returns>
    Private Function GetComboBoxItemsTHREADSAFE(ByVal cmb As InvoiceEntryComboBox) As DevExpress.XtraEditors.Repository.ComboBoxItemCollection
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If cmb.InvokeRequired Then
                Dim D As New DEL_GetComboBoxItems(AddressOf GetComboBoxItemsTHREADSAFE)
                Return Invoke(D, New Object() {cmb})
            Else
                Return cmb.Items
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    Private Delegate Function DEL_GetBMComboBoxItems(ByVal cmb As ControlsLib.BMComboBox) As DevExpress.XtraEditors.Repository.ComboBoxItemCollection

    ''' <summary>
    ''' This thread-safe function is used for getting a caliber combo boxes data source from a new thread
    ''' </summary>
    ''' <param name="cmb">The combo box control that owns the datasource.</param>
    ''' <returns>The Datasource of the caliber combo box</returns>
    Private Function GetBMComboBoxItemsTHREADSAFE(ByVal cmb As ControlsLib.BMComboBox) As DevExpress.XtraEditors.Repository.ComboBoxItemCollection
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If cmb.InvokeRequired Then
                Dim D As New DEL_GetBMComboBoxItems(AddressOf GetBMComboBoxItemsTHREADSAFE)
                Return Invoke(D, New Object() {cmb})
            Else
                Return cmb.Items
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function


    Private Delegate Function DEL_GetComboBox(ByVal cmb As Object) As Object
    Private Function GetComboBoxTHREADSAFE(ByVal cmb As Object) As Object
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            If cmb.InvokeRequired Then
                Dim e As New DEL_GetComboBox(AddressOf GetComboBoxTHREADSAFE)
                Return Invoke(e, {cmb})
            Else
                ' Both branches hand back the same reference that was passed in. The Invoke only
                ' decides which thread returns it.
                Return cmb
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    'Delegate for the thread safe method.
    Private Delegate Sub DEL_SetDataGridColumnWidth(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dgc As DevExpress.XtraGrid.Columns.GridColumn, ByVal wid As Integer)
    ''' <summary>
    ''' This method changes the column width of a DataGrid Column an either set the column width 
    ''' value on the main thread
    ''' </summary>
    ''' <param name="dg">DataGrid to change.</param>
    ''' <param name="dgc">DataGrid column to set the value.</param>
    ''' <param name="wid">Width value to set.</param>
    Private Sub SetDataGridColumnWidth_THREADSAFE(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dgc As DevExpress.XtraGrid.Columns.GridColumn, ByVal wid As Integer)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, dgc, wid}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' dg is used only to test which thread owns the grid. The width itself is written to
            ' dgc.
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDataGridColumnWidth(AddressOf SetDataGridColumnWidth_THREADSAFE)
                Invoke(d, New Object() {dg, dgc, wid})
            Else
                dgc.Width = wid
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    'Delegate for the thread safe method.
    Private Delegate Sub DEL_SetDataGridCellValue(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal rowIndex As Integer, ByVal colIndex As Integer, ByVal value As String)

    ''' <summary>
    ''' This method changes the Cell Value of a DataGrid on a new thread then
    ''' either set the cell value on the main thread
    ''' </summary>
    ''' <param name="dg">DataGrid to change</param>
    ''' <param name="rowIndex">Row index of the DataGrid Cell</param>
    ''' <param name="colIndex">Column Index of the DataGrid Cell</param>
    ''' <param name="value">Value to set</param>
    Private Sub SetDataGridCellValue_THREADSAFE(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal rowIndex As Integer, ByVal colIndex As Integer, ByVal value As String)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, rowIndex, colIndex, value}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' As with the width setter, dg only picks the thread. The row is read from gvILIS
            ' whatever grid is passed.
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDataGridCellValue(AddressOf SetDataGridCellValue_THREADSAFE)
                Invoke(d, New Object() {dg, rowIndex, colIndex, value})
            Else
                ' GetRow takes a row handle and returns an Object, and the row is indexed late by
                ' colIndex. If GetRow yields Nothing for the handle, indexing it throws, and the
                ' error is logged and rethrown.
                gvILIS.GetRow(rowIndex)(colIndex) = value
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

End Class
