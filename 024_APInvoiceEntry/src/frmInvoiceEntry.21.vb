' Lets code running off the UI thread read and write the form's control state (enabled and
' read-only flags, text, sizes, locations, combo selections and date picker values) without
' touching those controls from the wrong thread. Each routine is paired with a private delegate of
' the same signature. When the target reports InvokeRequired, the routine wraps itself in that
' delegate and calls Invoke, which blocks the caller, reruns the same routine on the UI thread and
' returns its result as Object for the caller to convert. Every routine wraps its work in the same
' Enter, Stopwatch, Fault-and-rethrow, elapsed-time Log pattern, so a marshalled call writes two
' sets of records, the inner set from the UI thread.
Imports System.ComponentModel
Imports System.Threading
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils.Drawing
Imports ControlsLib.clsBMControls
Imports ControlsLib
Imports APClasses
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars.Docking
Imports DevExpress.Data.Filtering
Imports Caliber.Exceptions
Imports Caliber.Exceptions.UI
Imports GENMODULE
Imports CoreDev12
Imports CoreDev13
Imports CommonObjects
Imports CaliberDocuments
Imports Caliber.AP.BLL
Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Delegate and Thread Safe Routines"

    ''' <summary>
    ''' Enabled is written on the UI thread. The bar item is not a control, so the dock control
    ''' that holds the bars decides whether the call is marshalled through its Invoke.
    ''' </summary>
    Private Sub SetToolstripItemEnable_THREADSAFE(ts As Bar, tsi As BarButtonItem, bEnabled As Boolean)
        ' Logs entry under the "AP.New Invoice Entry" category with the arguments packed in an
        ' object array, so a fault can be matched to the bar and requested state.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {ts, tsi, bEnabled}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            ' The test is made on the dock control rather than on tsi, and the Invoke on the next
            ' lines also goes through the dock control, so both the check and the marshalling use
            ' the same window handle.
            If barDockControlTop.InvokeRequired Then
                Dim d As New DEL_SetToolstripItemEnable(AddressOf SetToolstripItemEnable_THREADSAFE)
                ' Invoke is synchronous, so the worker thread waits until the UI thread has run
                ' the Else branch; any exception raised there comes back out of Invoke and reaches
                ' the Catch below.
                barDockControlTop.Invoke(d, New Object() {ts, tsi, bEnabled})
            Else
                ' The ts argument is only passed along for logging and marshalling; the button
                ' item alone is changed.
                tsi.Enabled = bEnabled
            End If
        Catch ex As Exception
            ' The fault is recorded and then rethrown unchanged, so callers still see the original
            ' exception. A failure on the UI thread is recorded twice, once in the inner call and
            ' once in the outer call.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Finally runs on success and on failure, so the elapsed time is logged even for calls
            ' that threw.
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The signature matches GetControlEnable_THREADSAFE exactly, which is what lets the routine
    ''' pass AddressOf itself to Invoke.
    ''' </summary>
    Private Delegate Function DEL_GetControlEnable(ctl As Control) As Boolean
    Private Function GetControlEnable_THREADSAFE(ctl As Control) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {ctl}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            ' InvokeRequired is asked of the argument control, but the call is marshalled with
            ' Me.Invoke, the form's own thread, which for controls hosted on this form is the same
            ' thread.
            If ctl.InvokeRequired Then

                Dim d As New DEL_GetControlEnable(AddressOf GetControlEnable_THREADSAFE)
                ' Invoke returns the boxed Boolean from the inner call; CType unboxes it. Because
                ' the result is assigned to the function name, the Finally block still runs before
                ' the value is returned.
                GetControlEnable_THREADSAFE = CType(Me.Invoke(d, New Object() {ctl}), Boolean)
            Else
                ' On the UI thread the property is read directly, with no recursion.
                GetControlEnable_THREADSAFE = ctl.Enabled
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function
    ''' <summary>
    ''' Typed to InvokeEntryComboBox-specific SelectedItem access, so only that combo type can be
    ''' queried through this delegate.
    ''' </summary>
    Private Delegate Function DEL_GetControlSelectedItem(ctl As InvoiceEntryComboBox) As Object
    Private Function GetControlSelectedItem_THREADSAFE(ctl As InvoiceEntryComboBox) As Object
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {ctl}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If ctl.InvokeRequired Then

                Dim d As New DEL_GetControlSelectedItem(AddressOf GetControlSelectedItem_THREADSAFE)
                ' No conversion is applied here: the selected item is returned as the same Object
                ' that the UI-thread call read, and callers must cast it themselves.
                GetControlSelectedItem_THREADSAFE = Me.Invoke(d, New Object() {ctl})
            Else
                ' Reads whatever object the combo currently holds as its selection at the moment
                ' the UI thread runs this line.
                GetControlSelectedItem_THREADSAFE = ctl.SelectedItem
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    Private Delegate Sub DEL_SetTextBoxReadOnly(txt As DJTextBox, bReadOnly As Boolean)
    ''' <summary>
    ''' Sets ReadOnly on a single-line DJTextBox; the multi-line box has its own routine because the
    ''' delegate parameter types differ.
    ''' </summary>
    Private Sub SetTextBoxReadOnly_THREADSAFE(txt As DJTextBox, bReadOnly As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {txt, bReadOnly}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If txt.InvokeRequired Then

                Dim d As New DEL_SetTextBoxReadOnly(AddressOf SetTextBoxReadOnly_THREADSAFE)
                ' No return value is needed, so the Object result of Invoke is discarded; the
                ' caller still blocks until the flag has been set.
                Me.Invoke(d, New Object() {txt, bReadOnly})
            Else
                txt.ReadOnly = bReadOnly
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Delegate Sub DEL_SetMLTextBoxReadOnly(txt As BMMultiLineTextBox, bReadOnly As Boolean)
    ''' <summary>
    ''' Same marshal-or-set pattern as SetTextBoxReadOnly_THREADSAFE, typed for BMMultiLineTextBox.
    ''' </summary>
    Private Sub SetMLTextBoxReadOnly_THREADSAFE(txt As BMMultiLineTextBox, bReadOnly As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {txt, bReadOnly}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If txt.InvokeRequired Then

                Dim d As New DEL_SetMLTextBoxReadOnly(AddressOf SetMLTextBoxReadOnly_THREADSAFE)
                Me.Invoke(d, New Object() {txt, bReadOnly})
            Else
                txt.ReadOnly = bReadOnly
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    Private Delegate Sub DEL_SetDGReadOnly(dg As DevExpress.XtraGrid.GridControl, bReadOnly As Boolean)
    ''' <summary>
    ''' The grid control argument decides only whether marshalling is needed; the flag that is
    ''' written belongs to the gvILIS view.
    ''' </summary>
    Private Sub SetDGReadOnly_THREADSAFE(dg As DevExpress.XtraGrid.GridControl, bReadOnly As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, bReadOnly}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then

                Dim d As New DEL_SetDGReadOnly(AddressOf SetDGReadOnly_THREADSAFE)
                Me.Invoke(d, New Object() {dg, bReadOnly})
            Else
                ' Writes OptionsBehavior.ReadOnly on gvILIS whatever grid was passed in, so dg
                ' must be the grid that hosts that view for the call to affect it.
                gvILIS.OptionsBehavior.ReadOnly = bReadOnly
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    Private Delegate Function DEL_GetControlSize(Ctl As Control) As System.Drawing.Size
    ''' <summary>
    ''' Returns the control's Size measured on the UI thread.
    ''' </summary>
    Private Function GetControlSize_THREADSAFE(Ctl As Control) As System.Drawing.Size
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {Ctl}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If Ctl.InvokeRequired Then
                Dim d As New DEL_GetControlSize(AddressOf GetControlSize_THREADSAFE)
                ' Size is a structure, so the caller receives a copy taken at the moment of the
                ' call; later resizing of the control does not change it.
                GetControlSize_THREADSAFE = CType(Me.Invoke(d, New Object() {Ctl}), Size)
            Else
                GetControlSize_THREADSAFE = Ctl.Size
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    Private Delegate Function DEL_GetControllocation(Ctl As Control) As System.Drawing.Point
    ''' <summary>
    ''' Returns the control's Location, as a Point relative to its parent, read on the UI thread.
    ''' </summary>
    Private Function GetControllocation_THREADSAFE(Ctl As Control) As System.Drawing.Point
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {Ctl}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If Ctl.InvokeRequired Then
                Dim d As New DEL_GetControllocation(AddressOf GetControllocation_THREADSAFE)
                ' Point is a value type, so the result is a snapshot; for example, a control at
                ' (10, 20) that is moved afterwards still reports (10, 20) to this caller.
                GetControllocation_THREADSAFE = CType(Me.Invoke(d, New Object() {Ctl}), Point)
            Else
                GetControllocation_THREADSAFE = Ctl.Location
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    Private Delegate Sub DEL_SetTextBoxText(txtbox As DJTextBox, txt As String)
    ''' <summary>
    ''' Replaces the whole text of a DJTextBox; setting Text on the UI thread raises the control's
    ''' own text-change handling there, not on the calling thread.
    ''' </summary>
    Private Sub SetTextBoxText_THREADSAFE(txtbox As DJTextBox, txt As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {txtbox, txt}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If txtbox.InvokeRequired Then
                Dim d As New DEL_SetTextBoxText(AddressOf SetTextBoxText_THREADSAFE)
                Me.Invoke(d, New Object() {txtbox, txt})
            Else
                ' The string is assigned as given; any change handlers attached to the box run
                ' synchronously here on the UI thread while the caller is still blocked in Invoke.
                txtbox.Text = txt
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub


    Private Delegate Sub DEL_SetMLTextBoxText(txtbox As BMMultiLineTextBox, txt As String)
    ''' <summary>
    ''' Multi-line counterpart of SetTextBoxText_THREADSAFE, with the same blocking behaviour.
    ''' </summary>
    Private Sub SetMLTextBoxText_THREADSAFE(txtbox As BMMultiLineTextBox, txt As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {txtbox, txt}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If txtbox.InvokeRequired Then

                Dim d As New DEL_SetMLTextBoxText(AddressOf SetMLTextBoxText_THREADSAFE)
                Me.Invoke(d, New Object() {txtbox, txt})
            Else
                txtbox.Text = txt
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub


    Private Delegate Function DEL_GetTextBoxText(txtbox As DJTextBox) As String
    ''' <summary>
    ''' Reads the current text of a DJTextBox, marshalling the read when called from a worker
    ''' thread.
    ''' </summary>
    Private Function GetTextBoxText_THREADSAFE(txtbox As DJTextBox) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {txtbox}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If txtbox.InvokeRequired Then
                Dim d As New DEL_GetTextBoxText(AddressOf GetTextBoxText_THREADSAFE)
                ' The inner call returns a String as Object; CStr converts it back to the declared
                ' return type.
                GetTextBoxText_THREADSAFE = CStr(Me.Invoke(d, New Object() {txtbox}))
            Else
                GetTextBoxText_THREADSAFE = txtbox.Text
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    Private Delegate Function DEL_GetMLTextBoxText(txtbox As BMMultiLineTextBox) As String
    ''' <summary>
    ''' Multi-line counterpart of GetTextBoxText_THREADSAFE.
    ''' </summary>
    Private Function GetMLTextBoxText_THREADSAFE(txtbox As BMMultiLineTextBox) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {txtbox}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If txtbox.InvokeRequired Then

                Dim d As New DEL_GetMLTextBoxText(AddressOf GetMLTextBoxText_THREADSAFE)
                GetMLTextBoxText_THREADSAFE = CStr(Me.Invoke(d, New Object() {txtbox}))
            Else
                GetMLTextBoxText_THREADSAFE = txtbox.Text
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    Private Delegate Function DEL_GetLabelText(lbl As LabelControl) As String
    ''' <summary>
    ''' Reads a LabelControl's caption, marshalling the read when called from a worker thread.
    ''' </summary>
    Private Function GetLabelText_THREADSAFE(lbl As LabelControl) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {lbl}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If lbl.InvokeRequired Then

                Dim d As New DEL_GetLabelText(AddressOf GetLabelText_THREADSAFE)
                ' Same Object-to-String conversion as the text box readers.
                GetLabelText_THREADSAFE = CStr(Me.Invoke(d, New Object() {lbl}))
            Else
                GetLabelText_THREADSAFE = lbl.Text
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    Private Delegate Sub DEL_SetDTPValue(dtp As ControlsLib.BMDatePickerInvoice, value As DateTime)
    ''' <summary>
    ''' Assigns a date to the invoice date picker regardless of whether the picker is currently
    ''' enabled.
    ''' </summary>
    Private Sub SetDTPValue_THREADSAFE(dtp As ControlsLib.BMDatePickerInvoice, value As DateTime)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dtp, value}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If dtp.InvokeRequired Then
                Dim d As New DEL_SetDTPValue(AddressOf SetDTPValue_THREADSAFE)
                Me.Invoke(d, New Object() {dtp, value})
            Else
                ' The current enabled state is saved so that it can be put back after the value is
                ' written.
                Dim bEnabled As Boolean = dtp.Enabled
                ' The picker is enabled for the duration of the assignment, so the value write
                ' happens on an enabled control.
                dtp.Enabled = True
                dtp.Value = value
                ' Restores the saved state; a picker that came in disabled leaves disabled with
                ' its new date. If assigning Value throws, this line is not reached and Enabled
                ' stays True while the exception is logged and rethrown.
                dtp.Enabled = bEnabled
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub


    Private Delegate Function DEL_GetDTPValue(dtp As ControlsLib.BMDatePickerInvoice) As DateTime
    ''' <summary>
    ''' Reads the picker's current date on the UI thread.
    ''' </summary>
    Private Function GetDTPValue_THREADSAFE(dtp As ControlsLib.BMDatePickerInvoice) As DateTime
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dtp}, False)
        Dim swMethod As Stopwatch = Stopwatch.StartNew()
        Try
            If dtp.InvokeRequired Then
                Dim d As New DEL_GetDTPValue(AddressOf GetDTPValue_THREADSAFE)
                ' The DateTime comes back boxed in an Object from Invoke; CDate unboxes it to the
                ' declared return type.
                GetDTPValue_THREADSAFE = CDate(Me.Invoke(d, New Object() {dtp}))
            Else
                GetDTPValue_THREADSAFE = dtp.Value
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            swMethod.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), swMethod.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

#End Region


End Class
