' Wraps reads and writes of form controls so that code running off the UI thread can use them:
' combo boxes, grid lookup items, grid combo cells, radio buttons, check boxes, focus, enabled
' state, visibility and tooltip text. Each method checks InvokeRequired and, if it is set, builds
' a delegate pointing back at itself and passes it to the form's Invoke with the same arguments.
' Invoke runs that nested call synchronously on the UI thread, where the else branch does the real
' work. Every method brackets its work with MethodTimeLogger Enter, Fault plus rethrow, and Log of
' the Stopwatch time in Finally, under one category string. A marshalled call therefore logs
' twice, once per thread, and the outer time includes the wait for the UI thread.
Imports APBusinessObjects.ProcessingFiles
Imports APBusinessObjects.PurchaseOrderObjects
Imports ControlsLib.CheckBox
Imports ControlsLib.ComboBox
Imports Microsoft.VisualBasic.FileIO
Imports Caliber.Application.Utility
Imports DevExpress.Utils.DragDrop
Imports EventFactory
Imports EventObjects
Imports Caliber.Application.APBusinessObjects.PurchaseOrderObjects
Imports Caliber.Application.FunctionalLayer
Imports DevExpress.XtraEditors
Imports APClasses.Queries
Imports DevExpress.Utils
Imports Voucher = Caliber.Application.APBusinessObjects.Voucher
Imports VoucherLine = Caliber.Application.APBusinessObjects.VoucherLine
Imports VoucherAppModule = Caliber.Application.APBusinessObjects.VoucherAppModule
Imports Caliber.Attachments
Imports VoucherLinesWF = Caliber.Application.APBusinessObjects.Workflow.VoucherLines
Imports APBusinessObjects.WorkTicketInvoice
Imports APBusinessObjects.CheckClearingObjects
Imports AP.APVoucher
Imports APApplicationLayer
Imports Caliber.Application.APBusinessObjects.Workflow
Imports VouchersWF = Caliber.Application.APBusinessObjects.Workflow.Vouchers
Imports DevExpress.Data.Extensions
Imports Caliber.Application.APBusinessLayer
Imports Vendor = Caliber.Application.APBusinessObjects.Vendor
Imports WorkTicketInvoice = Caliber.Application.APBusinessObjects.WorkTicketInvoice
Imports APClasses
Imports APClasses.MCBServiceSandbox
Imports APClasses.MCBService
Imports APClasses.APServiceSandbox
Imports APClasses.APService
Imports APBusinessObjects.Reports
Imports ReportGenerator.ReportGenUtility
Imports APClasses.Alerts
Imports APClasses.QueryService
Imports System.Threading
Imports APClasses.TimeLogger
Imports APClasses.TimeLogger.MethodTimeLogger
Imports APClasses.TimeLogger.PerformanceLogger
Imports LoggingService
Imports APClasses.Documents

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Thread Safe Functions"

#Region "Combo Box"
    ''' <summary>
    ''' Returns the combo box's SelectedIndex, read on the UI thread. From a worker, Me.Invoke
    ''' blocks until the nested call has run, then hands back its Integer as Object, and the
    ''' assignment converts it back.
    ''' </summary>
    Private Function GetComboSelectedIndexTHREADSAFE(ByVal cmb As ControlsLib.BMComboBox) As Integer

        ' Logs entry with the combo box as the only argument; the same Enter, Fault and Log triple
        ' and category string recur in every method below.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb}, False)

        ' Only constructed on the marshalling branch; on the UI thread it stays Nothing and is
        ' never used.
        Dim del As DEL_GetComboBoxSelectedIndex
        Dim res As Integer
        ' Started before the Try so the Finally always has a running timer to stop; when
        ' marshalled, its time covers the nested call and the wait for the UI thread.
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            ' True only when the caller is not on the thread that created the control's handle.
            ' The nested call runs on that thread and takes the else branch, so the recursion is
            ' one level deep.
            If cmb.InvokeRequired Then
                del = New DEL_GetComboBoxSelectedIndex(AddressOf GetComboSelectedIndexTHREADSAFE)
                res = Me.Invoke(del, New Object() {cmb})
            Else
                res = cmb.SelectedIndex
            End If
            ' Returning from inside the Try still runs the Finally, so the elapsed time is logged
            ' before the caller receives the value.
            Return res
        Catch ex As Exception
            ' Fault records the exception and the bare Throw rethrows it with its stack trace
            ' intact. An exception raised in the nested call is logged there, comes back through
            ' Invoke on the calling thread, and is logged again here.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Function

    ''' <summary>
    ''' Empties the combo box's item list on the UI thread. The worker waits for the clear to
    ''' finish, so items it adds afterwards are not wiped by a late clear.
    ''' </summary>
    Private Sub ClearComboBoxTHREADSAFE(ByVal cmb As ControlsLib.BMComboBox)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb}, False)

        Dim del As DEL_ClearComboBox
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If cmb.InvokeRequired Then
                del = New DEL_ClearComboBox(AddressOf ClearComboBoxTHREADSAFE)
                ' Invoke returns Nothing for a Sub delegate, so its result is ignored; the clear
                ' itself happens in the nested call.
                Me.Invoke(del, New Object() {cmb})
            Else
                cmb.Items.Clear()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same marshal-or-run pattern as the combo box clear, but empties the Items of an
    ''' InvoiceEntryGridLookup.
    ''' </summary>
    Private Sub ClearGridBoxTHREADSAFE(ByVal cmb As InvoiceEntryGridLookup)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb}, False)

        Dim del As DEL_ClearGridBox
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If cmb.InvokeRequired Then
                del = New DEL_ClearGridBox(AddressOf ClearGridBoxTHREADSAFE)
                Me.Invoke(del, New Object() {cmb})
            Else
                cmb.Items.Clear()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Clears the item list of one grid combo cell. The cell is not a control, so the grid control
    ''' passed with it decides whether the call must move to the UI thread.
    ''' </summary>
    Private Sub ClearDGCellItemsTHREADSAFE(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dgc As DataGridViewComboBoxCell)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, dgc}, False)

        Dim del As DEL_ClearDGCellItems
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If dg.InvokeRequired Then
                del = New DEL_ClearDGCellItems(AddressOf ClearDGCellItemsTHREADSAFE)
                ' Passes the grid and the cell in parameter order, because the delegate binds the
                ' array elements by position.
                Me.Invoke(del, New Object() {dg, dgc})
            Else
                ' A failure while clearing, including a Nothing cell, is written as a warning and
                ' swallowed. A failed clear therefore never reaches the outer Fault-and-rethrow
                ' path, and the caller carries on.
                Try
                    dgc.Items.Clear()
                Catch ex As Exception
                    ' Tags the warning with the current method's name so it can be traced to this
                    ' helper.
                    _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Warning(ex, ex.Message)
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Appends one string to a grid combo cell's items, using the grid control to choose the
    ''' thread. Unlike the clear above, an exception from Items.Add is not caught locally, so it
    ''' goes through Fault and rethrow. Adding the same text twice gives two entries.
    ''' </summary>
    Private Sub AddDGCellComboItemTHREADSAFE(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dgc As DataGridViewComboBoxCell, ByVal item As String)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {dg, dgc, item}, False)

        Dim del As DEL_AddDGCellComboItem
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If dg.InvokeRequired Then
                del = New DEL_AddDGCellComboItem(AddressOf AddDGCellComboItemTHREADSAFE)
                Me.Invoke(del, New Object() {dg, dgc, item})
            Else
                dgc.Items.Add(item)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the combo box's Text from any thread; the argument array must keep the order cmb, txt
    ''' to match the delegate's parameters.
    ''' </summary>
    Private Sub SetComboBoxTextTHREADSAFE(ByVal cmb As ControlsLib.BMComboBox, ByVal txt As String)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb, txt}, False)

        Dim del As DEL_SetComboBoxText
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If cmb.InvokeRequired Then
                del = New DEL_SetComboBoxText(AddressOf SetComboBoxTextTHREADSAFE)
                ' If marshalling throws, the outer handler logs and rethrows it.
                Me.Invoke(del, New Object() {cmb, txt})
            Else
                ' Runs only on the UI thread, so any handlers the assignment raises also run there
                ' before a marshalling caller resumes.
                cmb.Text = txt
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the combo box's item count. A worker sees the count as it stood when the UI thread
    ''' ran the nested call, so later changes on the UI thread are not reflected.
    ''' </summary>
    Private Function GetComboBoxItemCountTHREADSAFE(ByVal cmb As ControlsLib.BMComboBox) As Integer

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {cmb}, False)

        Dim del As DEL_GetComboItemCount
        Dim res As Integer
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If cmb.InvokeRequired Then
                del = New DEL_GetComboItemCount(AddressOf GetComboBoxItemCountTHREADSAFE)
                ' The Integer from the nested call comes back boxed as Object and is converted on
                ' assignment.
                res = Me.Invoke(del, New Object() {cmb})
            Else
                res = cmb.Items.Count
            End If
            Return res
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Function
#End Region

#Region "Radio Buttons"
    ''' <summary>
    ''' Reads Checked on a WinForms RadioButton; the Object returned by Invoke is converted to
    ''' Boolean on assignment.
    ''' </summary>
    Private Function GetRadioButtonValue_THREADSAFE(ByVal rdo As System.Windows.Forms.RadioButton) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {rdo}, False)

        Dim del As DEL_GetRadioButtonValue
        Dim res As Boolean
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If rdo.InvokeRequired Then
                del = New DEL_GetRadioButtonValue(AddressOf GetRadioButtonValue_THREADSAFE)
                res = Me.Invoke(del, New Object() {rdo})
            Else
                res = rdo.Checked
            End If
            Return res
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Function
#End Region

#Region "CheckBox"
    ''' <summary>
    ''' Reads Checked on a TGCheckBox, marshalling to the UI thread when needed, with the same
    ''' logging as the other getters.
    ''' </summary>
    Private Function GetCheckBoxValue_THREADSAFE(ByVal chk As ControlsLib.TGCheckBox) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {chk}, False)

        Dim del As DEL_GetCheckBoxValue
        Dim res As Boolean
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If chk.InvokeRequired Then
                del = New DEL_GetCheckBoxValue(AddressOf GetCheckBoxValue_THREADSAFE)
                res = Me.Invoke(del, New Object() {chk})
            Else
                res = chk.Checked
            End If
            Return res
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Function

    ''' <summary>
    ''' Reads the box's AutoCheck property rather than its Checked state, using the same thread
    ''' check and logging as the Checked reader.
    ''' </summary>
    Private Function GetCheckBoxAutoCheck_THREADSAFE(ByVal chk As ControlsLib.TGCheckBox) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {chk}, False)

        Dim del As DEL_GetCheckBoxAutoCheck
        Dim res As Boolean
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If chk.InvokeRequired Then
                del = New DEL_GetCheckBoxAutoCheck(AddressOf GetCheckBoxAutoCheck_THREADSAFE)
                res = Me.Invoke(del, New Object() {chk})
            Else
                res = chk.AutoCheck
            End If
            Return res
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Function
    ''' <summary>
    ''' Sets Checked on the UI thread. Any handlers raised by the assignment run there while the
    ''' caller waits in Invoke, and an exception from them comes back to the caller.
    ''' </summary>
    Private Sub SetCheckBoxValue_THREADSAFE(ByVal chk As ControlsLib.TGCheckBox, ByVal checked As Boolean)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {chk, checked}, False)

        Dim del As DEL_SetCheckBoxValue
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If chk.InvokeRequired Then
                del = New DEL_SetCheckBoxValue(AddressOf SetCheckBoxValue_THREADSAFE)
                Me.Invoke(del, New Object() {chk, checked})
            Else
                chk.Checked = checked
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub
#End Region

#Region "Controls"

    ''' <summary>
    ''' Gives the control input focus from any thread. The Boolean result of Focus is discarded, so
    ''' callers cannot tell whether focus was taken.
    ''' </summary>
    Private Sub FocusControl_THREADSAFE(ByVal ctl As Control)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {ctl}, False)

        Dim del As DEL_FocusControl
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If ctl.InvokeRequired Then
                del = New DEL_FocusControl(AddressOf FocusControl_THREADSAFE)
                Me.Invoke(del, New Object() {ctl})
            Else
                ctl.Focus()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Enables or disables a control. Both arguments are boxed into the Invoke array in parameter
    ''' order, so the nested call receives the same pair.
    ''' </summary>
    Private Sub SetControlEnable_THREADSAFE(ByVal ctl As Control, ByVal bEnabled As Boolean)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {ctl, bEnabled}, False)

        Dim del As DEL_SetControlEnable
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If ctl.InvokeRequired Then
                del = New DEL_SetControlEnable(AddressOf SetControlEnable_THREADSAFE)
                Me.Invoke(del, New Object() {ctl, bEnabled})
            Else
                ' In WinForms, setting Enabled to False also stops the control's child controls
                ' from taking input.
                ctl.Enabled = bEnabled
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the tooltip text shown for ctl. The ToolTip is a component, not a control, so ctl's
    ''' InvokeRequired decides the thread.
    ''' </summary>
    Private Sub SetToolTipText_THREADSAFE(ByVal tt As System.Windows.Forms.ToolTip, ByVal ctl As Control, ByVal ttText As String)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {tt, ctl, ttText}, False)

        Dim del As DEL_SetToolTipText
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If ctl.InvokeRequired Then
                del = New DEL_SetToolTipText(AddressOf SetToolTipText_THREADSAFE)
                Me.Invoke(del, New Object() {tt, ctl, ttText})
            Else
                ' SetToolTip replaces any earlier text for the same control, so repeated calls
                ' overwrite rather than append.
                tt.SetToolTip(ctl, ttText)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Shows or hides a control from any thread; the caller blocks until the UI thread has applied
    ''' the change.
    ''' </summary>
    Private Sub SetControlVisible_THREADSAFE(ByVal ctl As Control, ByVal bVisible As Boolean)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {ctl, bVisible}, False)

        Dim del As DEL_SetControlVisible
        Dim t1 As Stopwatch = Stopwatch.StartNew
        Try
            If ctl.InvokeRequired Then
                del = New DEL_SetControlVisible(AddressOf SetControlVisible_THREADSAFE)
                Me.Invoke(del, New Object() {ctl, bVisible})
            Else
                ' In WinForms, setting Visible to True does not make the control appear while its
                ' parent is hidden.
                ctl.Visible = bVisible
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), t1.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

#End Region
#End Region

End Class
