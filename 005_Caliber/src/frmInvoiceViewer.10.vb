' Lets code on any thread read or change properties of the viewer's controls: enabled state,
' checked state, text, read-only flags, size, location, focus and date values. Each helper checks
' the control's InvokeRequired and, if it is true, wraps itself in its matching DEL_ delegate and
' passes it to Me.Invoke. The call then re-enters the same method on the thread that owns the user
' control, where the Else branch touches the property directly. Every helper is wrapped in the
' same MethodTimeLogger Enter, Fault and Log pattern under the "AP.Invoice Viewer" category, and
' rethrows any exception after logging it.
#Region "Imports"

Imports ARLib
Imports Caliber.Business
Imports CaliberLib
Imports Newtonsoft.Json
Imports Validation
Imports WebSites
Imports ControlsLib
Imports DevExpress.XtraBars

#End Region

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl


    ''' <summary>
    ''' Returns the Checked state of a radio button from any thread. When called off the UI thread,
    ''' it runs twice: once on the caller's thread to marshal, and once on the UI thread to read the
    ''' value. So Enter and Log are each recorded twice for one logical read, and the outer timing
    ''' includes the wait for the UI thread.
    ''' </summary>
    Private Function GetRadioButtonValue_THREADSAFE(ByVal rdo As RadioButton) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {rdo}, False)
        Dim rValue As Boolean
        Dim myDelegate As [DEL_GetRadioButtonValue]
        ' Started before the Try so that the Finally block can stop and log it on every exit path,
        ' whether by Return or by Throw.
        Dim sw = Stopwatch.StartNew()
        Try
            ' InvokeRequired is checked on the target control, but the marshalling goes through
            ' Me.Invoke. This works because Invoke runs the delegate on the thread that owns this
            ' user control's handle, which is the thread the child controls were created on.
            If rdo.InvokeRequired Then
                myDelegate = New [DEL_GetRadioButtonValue](AddressOf GetRadioButtonValue_THREADSAFE)
                ' Control.Invoke is synchronous and returns the delegate's result as Object. The
                ' worker thread blocks until the UI thread finishes the re-entrant call, and CBool
                ' unboxes the Boolean it produced. An exception thrown inside the marshalled call
                ' comes back out of Invoke here and is caught below.
                rValue = CBool(Me.Invoke(myDelegate, New Object() {[rdo]}))
            Else
                rValue = rdo.Checked
            End If
            ' Because Return sits inside the Try, the Finally block still runs before the value
            ' reaches the caller, so every call is timed and logged.
            Return rValue
        Catch ex As Exception
            ' Fault records the exception against this method. The bare Throw then rethrows it
            ' with its original stack trace, so callers still see the failure and no default value
            ' is returned.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Same marshal-to-UI-thread read as the radio button helper, applied to a CheckBox's Checked
    ''' property.
    ''' </summary>
    Private Function GetCheckBoxValue_THREADSAFE(ByVal chk As CheckBox) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {chk}, False)
        Dim rValue As Boolean
        Dim myDelegate As [DEL_GetCheckBoxValue]
        Dim sw = Stopwatch.StartNew()
        Try
            If chk.InvokeRequired Then
                myDelegate = New [DEL_GetCheckBoxValue](AddressOf GetCheckBoxValue_THREADSAFE)
                ' The object array must match the DEL_GetCheckBoxValue signature exactly, because
                ' Invoke passes the array elements as the delegate's arguments.
                rValue = CBool(Me.Invoke(myDelegate, New Object() {[chk]}))
            Else
                rValue = chk.Checked
            End If
            Return rValue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Sets a CheckBox's Checked state from any thread. Setting it on the UI thread raises the
    ''' checkbox's CheckedChanged event there if the value actually changes.
    ''' </summary>
    Private Sub SetCheckBoxValue_THREADSAFE(ByVal chk As CheckBox, ByVal checked As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {chk, checked}, False)
        Dim myDelegate As [DEL_SetCheckBoxValue]
        Dim sw = Stopwatch.StartNew()
        Try
            If chk.InvokeRequired Then
                myDelegate = New [DEL_SetCheckBoxValue](AddressOf SetCheckBoxValue_THREADSAFE)
                ' Both the control and the new value travel in the argument array. The re-entrant
                ' call receives the same checked value and takes the Else branch on the UI thread.
                Me.Invoke(myDelegate, New Object() {[chk], checked})
            Else
                chk.Checked = checked
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Moves input focus to a control. Focus must be called on the thread that owns the control, so
    ''' off-thread callers are routed through Invoke first.
    ''' </summary>
    Private Sub FocusControl_THREADSAFE(ByVal ctl As Control)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {ctl}, False)
        Dim myDelegate As [DEL_FocusControl]
        Dim sw = Stopwatch.StartNew()
        Try
            If ctl.InvokeRequired Then
                myDelegate = New [DEL_FocusControl](AddressOf FocusControl_THREADSAFE)
                Me.Invoke(myDelegate, New Object() {ctl})
            Else
                ' Control.Focus returns whether focus was set, but that result is discarded here,
                ' so callers cannot tell if the control refused focus.
                ctl.Focus()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Enables or disables any Control from any thread. Disabling a container also makes its child
    ''' controls behave as disabled.
    ''' </summary>
    Private Sub SetControlEnable_THREADSAFE(ByVal ctl As Control, ByVal bEnabled As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {ctl, bEnabled}, False)
        Dim myDelegate As [DEL_SetControlEnable]
        Dim sw = Stopwatch.StartNew()
        Try
            If ctl.InvokeRequired Then
                myDelegate = New [DEL_SetControlEnable](AddressOf SetControlEnable_THREADSAFE)
                Me.Invoke(myDelegate, New Object() {ctl, bEnabled})
            Else
                ctl.Enabled = bEnabled
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Enables or disables a toolbar button. Unlike the other helpers, there is no InvokeRequired
    ''' check or delegate here, because BarButtonItem is not a Control. The assignment therefore
    ''' runs on whichever thread calls this method.
    ''' </summary>
    Private Sub SetToolstripItemEnable_THREADSAFE(ByVal ts As Bar, ByVal tsi As BarButtonItem, ByVal bEnabled As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {ts, tsi, bEnabled}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Only the item's Enabled flag is changed; the Bar passed in ts is recorded by the
            ' logger but not otherwise read.
            tsi.Enabled = bEnabled
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Reads a toolbar button's Enabled flag directly on the calling thread, with the same absence
    ''' of marshalling as the setter above.
    ''' </summary>
    Private Function GetToolstripItemEnable_THREADSAFE(ByVal ts As Bar, ByVal tsi As BarButtonItem) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {ts, tsi}, False)
        Dim rValue As Boolean
        Dim sw = Stopwatch.StartNew()
        Try
            rValue = tsi.Enabled
            Return rValue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Returns Control.Enabled from any thread, marshalling the read through Invoke when called off
    ''' the UI thread.
    ''' </summary>
    Private Function GetControlEnable_THREADSAFE(ByVal ctl As Control) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {ctl}, False)
        Dim rValue As Boolean
        Dim myDelegate As [DEL_GetControlEnable]
        Dim sw = Stopwatch.StartNew()
        Try
            If ctl.InvokeRequired Then
                myDelegate = New [DEL_GetControlEnable](AddressOf GetControlEnable_THREADSAFE)
                rValue = CBool(Me.Invoke(myDelegate, New Object() {ctl}))
            Else
                rValue = ctl.Enabled
            End If
            Return rValue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Sets the ReadOnly flag of a DJTextBox, marshalling to the UI thread when InvokeRequired
    ''' reports a cross-thread call.
    ''' </summary>
    Private Sub SetTextBoxReadOnly_THREADSAFE(ByVal txt As ControlsLib.DJTextBox, ByVal bReadOnly As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {txt, bReadOnly}, False)
        Dim myDelegate As [DEL_SetTextBoxReadOnly]
        Dim sw = Stopwatch.StartNew()
        Try
            If txt.InvokeRequired Then
                myDelegate = New [DEL_SetTextBoxReadOnly](AddressOf SetTextBoxReadOnly_THREADSAFE)
                Me.Invoke(myDelegate, New Object() {txt, bReadOnly})
            Else
                txt.ReadOnly = bReadOnly
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Sets the ReadOnly flag of a DJDataGridView, using the same check-then-Invoke pattern as the
    ''' text box helper.
    ''' </summary>
    Private Sub SetDGReadOnly_THREADSAFE(ByVal dg As DJDataGridView, ByVal bReadOnly As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {dg, bReadOnly}, False)
        Dim myDelegate As [DEL_SetDGReadOnly]
        Dim sw = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                myDelegate = New [DEL_SetDGReadOnly](AddressOf SetDGReadOnly_THREADSAFE)
                Me.Invoke(myDelegate, New Object() {dg, bReadOnly})
            Else
                dg.ReadOnly = bReadOnly
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Returns a control's Size from any thread. Size is a structure, so the caller gets a value
    ''' copy and later resizing of the control does not change it.
    ''' </summary>
    Private Function GetControlSize_THREADSAFE(ByVal ctl As Control) As System.Drawing.Size
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {ctl}, False)
        Dim rValue As System.Drawing.Size
        Dim myDelegate As [DEL_GetControlSize]
        Dim sw = Stopwatch.StartNew()
        Try
            If ctl.InvokeRequired Then
                myDelegate = New [DEL_GetControlSize](AddressOf GetControlSize_THREADSAFE)
                ' Invoke returns the Size boxed as Object. CType unboxes it back to
                ' System.Drawing.Size.
                rValue = CType(Me.Invoke(myDelegate, New Object() {ctl}), System.Drawing.Size)
            Else
                rValue = ctl.Size
            End If
            Return rValue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Returns a control's Location, which is relative to its parent container, marshalling the
    ''' read when needed.
    ''' </summary>
    Private Function GetControllocation_THREADSAFE(ByVal ctl As Control) As System.Drawing.Point
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {ctl}, False)
        Dim rValue As System.Drawing.Point
        Dim myDelegate As [DEL_GetControllocation]
        Dim sw = Stopwatch.StartNew()
        Try
            If ctl.InvokeRequired Then
                myDelegate = New [DEL_GetControllocation](AddressOf GetControllocation_THREADSAFE)
                rValue = CType(Me.Invoke(myDelegate, New Object() {ctl}), System.Drawing.Point)
            Else
                rValue = ctl.Location
            End If
            Return rValue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Replaces a DJTextBox's Text from any thread. On the UI thread the assignment can raise the
    ''' box's TextChanged event.
    ''' </summary>
    Private Sub SetTextBoxText_THREADSAFE(ByVal txtbox As DJTextBox, ByVal txt As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {txtbox, txt}, False)
        Dim myDelegate As [DEL_SetTextBoxText]
        Dim sw = Stopwatch.StartNew()
        Try
            If txtbox.InvokeRequired Then
                myDelegate = New [DEL_SetTextBoxText](AddressOf SetTextBoxText_THREADSAFE)
                Me.Invoke(myDelegate, New Object() {txtbox, txt})
            Else
                txtbox.Text = txt
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Returns a DJTextBox's current Text, marshalling when called from a worker thread.
    ''' </summary>
    Private Function GetTextBoxText_THREADSAFE(ByVal txtbox As DJTextBox) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {txtbox}, False)
        Dim rValue As String
        Dim myDelegate As [DEL_GetTextBoxText]
        Dim sw = Stopwatch.StartNew()
        Try
            If txtbox.InvokeRequired Then
                myDelegate = New [DEL_GetTextBoxText](AddressOf GetTextBoxText_THREADSAFE)
                ' The String produced on the UI thread comes back as Object from Invoke and is
                ' cast back with CType.
                rValue = CType(Me.Invoke(myDelegate, New Object() {txtbox}), String)
            Else
               rValue = txtbox.Text
            End If
            Return rValue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Returns a Label's Text from any thread, using the same marshalling pattern as the text box
    ''' reader.
    ''' </summary>
    Private Function GetLabelText_THREADSAFE(ByVal lbl As Label) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {lbl}, False)
        Dim rValue As String
        Dim myDelegate As [DEL_GetLabelText]
        Dim sw = Stopwatch.StartNew()
        Try
            If lbl.InvokeRequired Then
                myDelegate = New [DEL_GetLabelText](AddressOf GetLabelText_THREADSAFE)
                rValue = CType(Me.Invoke(myDelegate, New Object() {lbl}), String)
            Else
                rValue = lbl.Text
            End If
            Return rValue
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Function
    ''' <summary>
    ''' Sets a DateTimePicker's Value from any thread.
    ''' </summary>
    Private Sub SetDTPValue_THREADSAFE(ByVal dtp As DateTimePicker, ByVal value As Date)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", New Object() {dtp, value}, False)
        Dim myDelegate As [DEL_SetDTPValue]
        Dim sw = Stopwatch.StartNew()
        Try
            If dtp.InvokeRequired Then
                myDelegate = New [DEL_SetDTPValue](AddressOf SetDTPValue_THREADSAFE)
                Me.Invoke(myDelegate, New Object() {dtp, value})
            Else
                ' DateTimePicker rejects a value outside its MinDate and MaxDate range with an
                ' ArgumentOutOfRangeException. That exception is logged by Fault and rethrown to
                ' the caller, on the worker thread too when it comes through Invoke.
                dtp.Value = value
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub
End Class
