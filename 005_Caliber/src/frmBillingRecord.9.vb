' Handles the billing record form's interactive events: choosing a manual posting date, keeping
' the posting-date controls' visibility in step with the date label, painting the background, and
' switching the grid between rental-unit and rental-group columns. The grid helpers let
' worker-thread code build and add dgMain rows by marshalling each call onto the UI thread with
' Me.Invoke. Every handler and helper has the same wrapper: it logs entry, times the body with a
' Stopwatch, logs and rethrows any exception, and logs the elapsed time in Finally.
Imports System
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Threading
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports AlmeVo

Partial Public Class frmBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Member Variables "


#End Region
#Region " Events "

#Region " Form Control Events "

    ''' <summary>
    ''' Lets the user override the posting date. A date that differs from the record's calculated
    ''' NextPostingDate needs a Yes confirmation, and answering No leaves the record, mManualDate
    ''' and the label unchanged. Exit Sub still disposes the dialog and runs the Finally timing log.
    ''' </summary>
    Private Sub btnChangePostDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangePostDate.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            Using fd As New SharedObjects.frmSelectDate
            If fd.ShowDialog() = DialogResult.OK Then
                Dim NewDate As Date = fd.SelectedDate
                ' Pins the picked day to 12:00 so its time part is fixed; for example, a pick of
                ' 3/14 at 00:00 becomes 3/14 12:00 before it is compared and stored.
                NewDate = New Date(NewDate.Year, NewDate.Month, NewDate.Day, 12, 0, 0)
                If Not mCurBR Is Nothing Then
                    ' Only a different date prompts; picking the calculated date again skips the
                    ' warning.
                    If NewDate <> mCurBR.NextPostingDate Then
                        If MsgBox("You have selected a different posting date than the calculated posting date, this option should be used at your own risk and may allow a billing record to be run multiple times for the same accounts.  Are you sure you wish to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                    mCurBR.NextPostingDate = NewDate
                End If

                ' Set even when there is no current record, so the manual choice is still flagged
                ' and shown on the label.
                mManualDate = True
                lblNextPostingDate.Text = NewDate.ToShortDateString

                ' Setting this form's DialogResult back to None keeps it open if it is shown
                ' modally, since any other value would close it.
                Me.DialogResult = DialogResult.None
            End If
            End Using

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the label's visibility onto the change button, the help icon and the caption label,
    ''' so hiding the posting date hides every control tied to it.
    ''' </summary>
    Private Sub lblNextPostingDate_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNextPostingDate.VisibleChanged

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            btnChangePostDate.Visible = lblNextPostingDate.Visible
            pbHelpBillingRecord.Visible = lblNextPostingDate.Visible
            lblNPDLabel.Visible = lblNextPostingDate.Visible

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Sub

    ''' <summary>
    ''' Redraws the gradient background over the whole client area on every paint.
    ''' </summary>
    Private Sub frmBillingRecord_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Sub

#End Region
#Region " Grid Control Events "

    Private Sub dgMain_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellContentClick

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Sub

#End Region

#End Region
#Region " THREADSAFE Calls "

    Private Delegate Sub DEL_CreateDGRow(ByVal dg As DataGridView, _
                                     ByRef dgvr As DataGridViewRow, _
                                     ByVal obj() As Object)
    ''' <summary>
    ''' Fills dgvr with cells that match dg's columns, using the values in obj. Off the UI thread it
    ''' calls itself again through Me.Invoke, so the entry and timing logs are written twice: once
    ''' for the marshalled call and once for the outer call. CreateCells fills the existing row
    ''' object, so the caller's row holds the cells on either path.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As DataGridView, _
                                     ByRef dgvr As DataGridViewRow, _
                                     ByVal obj() As Object)

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {dg, dgvr, obj}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr, obj})
            Else
                dgvr.CreateCells(dg, obj)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Sub

    Private Delegate Sub DEL_UpdateDG(ByVal dg As DataGridView)
    ''' <summary>
    ''' Resumes layout on the grid and forces an immediate repaint: Refresh invalidates and redraws
    ''' the grid, and Update processes any paint still pending. Calls from a worker thread are
    ''' marshalled to the UI thread with Me.Invoke.
    ''' </summary>
    Private Sub UpdateDG_THREADSAFE(ByVal dg As DataGridView)

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {dg}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_UpdateDG(AddressOf UpdateDG_THREADSAFE)
                Me.Invoke(d, New Object() {dg})
            Else
                dg.ResumeLayout()
                dg.Refresh()
                dg.Update()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Sub

    Private Delegate Sub DEL_AddDGRow(ByVal dg As DataGridView, _
                                     ByVal dgvr As DataGridViewRow)
    ''' <summary>
    ''' Appends a prepared row to dg on the UI thread. A row built by CreateDGRow_THREADSAFE for the
    ''' same grid fits its columns, and Rows.Add throws if the row already belongs to a grid.
    ''' </summary>
    Private Sub AddDGRow_THREADSAFE(ByVal dg As DataGridView, _
                                     ByVal dgvr As DataGridViewRow)

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {dg, dgvr}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            If dg.InvokeRequired Then
                Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
                Me.Invoke(d, New Object() {dg, dgvr})
            Else
                dg.Rows.Add(dgvr)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Sub

#End Region


#Region " Cross Thread-Safe Functions "
    Private Delegate Function DEL_GetComboBoxSelectedIndex(ByVal cmb As ControlsLib.BMComboBox) As Integer
    ''' <summary>
    ''' Reads SelectedIndex from any thread. When the call is marshalled, Me.Invoke returns the
    ''' inner call's result as an Object, which CInt unboxes before it is returned.
    ''' </summary>
    Private Function GetComboBoxSelectedIndex_THREADSAFE(ByVal cmb As ControlsLib.BMComboBox) As Integer

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {cmb}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            Dim si As Integer
            If cmb.InvokeRequired Then
                Dim d As New DEL_GetComboBoxSelectedIndex(AddressOf GetComboBoxSelectedIndex_THREADSAFE)
                si = CInt(Me.Invoke(d, New Object() {cmb}))
            Else
                si = cmb.SelectedIndex
            End If

            Return si

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Function

#End Region

    ''' <summary>
    ''' Handles both radio buttons, so one switch can raise it twice, once for each button whose
    ''' Checked changed, and each run reads the current state of both buttons. In group mode, every
    ''' visible grid column except colGroup and colFill is hidden and remembered in arhiddencolumns.
    ''' In unit mode those columns are shown again and the list is dropped.
    ''' </summary>
    Private Sub rdoRentalGroups_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoRentalGroups.CheckedChanged, rdoRentalUnits.CheckedChanged

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            If rdoRentalUnits.Checked Then
                If arhiddencolumns IsNot Nothing Then
                    ' Restores exactly the columns that group mode hid, then clears the list so
                    ' the next switch to group mode starts afresh.
                    For Each dgvc As DataGridViewColumn In arhiddencolumns
                        dgvc.Visible = True
                    Next
                End If
                arhiddencolumns = Nothing
            ElseIf rdoRentalGroups.Checked Then
                If arhiddencolumns Is Nothing Then
                    arhiddencolumns = New ArrayList
                End If

                ' A second run in group mode adds nothing, because the columns it hid already fail
                ' the Visible test. For example, with five visible columns plus colGroup and
                ' colFill, the first run hides and records five and the second run records none.
                For Each dgvc As DataGridViewColumn In Me.dgMain.Columns
                    If dgvc.Visible And dgvc IsNot colGroup And dgvc IsNot colFill Then
                        arhiddencolumns.Add(dgvc)
                        dgvc.Visible = False
                    End If
                Next
            End If

            ' While the form is loading, the calculation types are not reloaded and the Clear All
            ' item is not clicked. Otherwise each mode change reloads LoadCalcTypes and runs the
            ' Clear All toolbar item's click handler.
            If bIsLoading = False Then
                LoadCalcTypes()
                Me.bbiClearAll.PerformClick()
            End If
            ' The first mode change on an unchanged record marks it as being edited and enables
            ' both save commands unless the form is read-only. Later changes leave State as it is.
            If State = Enums.ObjectStates.NoState Then
                State = Enums.ObjectStates.BeingEdited
                'Toolbar Management
                If mbIsReadOnly = False Then
                    btnSave.Enabled = True
                    bbiSave.Enabled = True
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Sub

    ''' <summary>
    ''' The clicked help icon passes itself as sender to the shared navigation tooltip routine, as
    ''' pbHelp_Click below does for the other icon.
    ''' </summary>
    Private Sub pbHelpBillingRecord_Click(sender As Object, e As EventArgs) Handles pbHelpBillingRecord.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()

        Try

            ToolTips.ToolTipFunctions.GetNaviToolTip(sender)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Billing Entry")

        End Try

    End Sub

End Class
