' Event handlers for the vendor credit form keep its payee controls, the GL posting option and the
' credit's void action consistent with the user's choices and role. Each handler follows the same
' pattern. It records entry with the method timer, runs its body inside Try, and in Catch logs the
' fault and rethrows so the caller still sees the original exception. The Finally block stops the
' stopwatch and logs the elapsed milliseconds, even after an Exit Sub or an exception.
#Region "Imports"
Imports APClasses
Imports Common_Objects
#End Region

Partial Public Class frmVendorCredit
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Form Variables"

#End Region 'Form Variables

#Region "Events - Form"
    ''' <summary>
    ''' Fires whenever the posting checkbox is turned on or off elsewhere in the form, and
    ''' re-applies the role check each time.
    ''' </summary>
    Private Sub chkPostToGL_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkPostToGL.EnabledChanged
        Call LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.chkPostToGL.Enabled = True Then
                If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Post Invoices to GL", True) Then
                    ' Disabling here raises EnabledChanged again, but that second call sees
                    ' Enabled = False and skips the role check, so the handler does not loop.
                    Me.chkPostToGL.Enabled = False
                End If
            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on every exit path, including the early Exit Sub returns in other handlers, so
            ' each call is timed exactly once.
            stpWatch.Stop()
            Call LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Each item in the vendor code list is a ListItem whose Tag holds the matching object from the
    ''' vendor name list, and selecting a code carries the choice over to that list.
    ''' </summary>
    Private Sub cboVendorCode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboVendorCode.SelectedIndexChanged
        Call LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.cboVendorCode.SelectedItem IsNot Nothing Then
                ' The reference comparison skips the assignment when the vendor list already shows
                ' the same object, so an unchanged selection is not set again.
                If Me.cboVendors.SelectedItem Is Nothing OrElse CType(Me.cboVendorCode.SelectedItem, ListItem).Tag IsNot Me.cboVendors.SelectedItem Then
                    Me.cboVendors.SelectedItem = CType(Me.cboVendorCode.SelectedItem, ListItem).Tag
                End If
            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpWatch.Stop()
            Call LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Voiding is refused for an applied credit. A credit that has not been saved yet (ID of 0 or
    ''' less) is abandoned without calling VoidCredit.
    ''' </summary>
    Private Sub tsbVoidCredit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbVoidCredit.Click
        Call LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim errMsg As String
            If Me.mCurVendorCredit IsNot Nothing Then
                ' For example, AppliedAmount 150 stops here with a message. AppliedAmount 0 goes
                ' on to the confirmation prompt.
                If Me.mCurVendorCredit.AppliedAmount > 0 Then
                    MsgBox("This credit cannot be voided, it is applied to an existing invoice.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                If MsgBox("Are you sure that you wish to VOID this vendor credit?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
                    Exit Sub
                End If
                If Me.mCurVendorCredit.ID > 0 Then
                    errMsg = ""
                    ' VoidCredit reports failure through its ByRef message, which is cleared first
                    ' so it starts empty and is shown as is when the call returns False.
                    If Me.mCurVendorCredit.VoidCredit(errMsg) = False Then
                        MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                End If
            End If
            ' Reached when there is no current credit, when the credit was never saved, or after a
            ' successful void. On a modal form, setting DialogResult closes it with Abort.
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpWatch.Stop()
            Call LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all three payee-type radio buttons. Every payee picker is hidden first,
    ''' then only the set for the checked button is shown, so with no button checked all stay
    ''' hidden.
    ''' </summary>
    Private Sub rdoEmployee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoEmployee.CheckedChanged, rdoOtherPayee.CheckedChanged, rdoVendor.CheckedChanged
        Call LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            '6/26/08 - Added to handle vendor credt memo.
            Me.cmbEmployee.Visible = False
            Me.cboOtherPayee.Visible = False
            Me.cboVendorCode.Visible = False
            Me.cboVendors.Visible = False
            ' The outcome depends only on the final checked state, so running twice per switch
            ' (once for the button being cleared, once for the one being set) gives the same
            ' result.
            If Me.rdoVendor.Checked = True Then
                Me.cboVendors.Visible = True
                Me.cboVendorCode.Visible = True
            ElseIf Me.rdoOtherPayee.Checked = True Then
                Me.cboOtherPayee.Visible = True
            ElseIf Me.rdoEmployee.Checked = True Then
                Me.cmbEmployee.Visible = True
            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpWatch.Stop()
            Call LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub cboOtherPayee_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOtherPayee.SelectedIndexChanged
        Call LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' A ListItem with Value -1 is treated as a request to add a new payee rather than as a
            ' real payee selection.
            If Me.cboOtherPayee.SelectedItem IsNot Nothing AndAlso TypeOf Me.cboOtherPayee.SelectedItem Is ListItem AndAlso CType(Me.cboOtherPayee.SelectedItem, ListItem).Value = -1 Then
                Using frm As New frmPayee(Nothing, Nothing, False, False, Me.curClientID)
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim newPayeeID As Integer = frm.Payee.PayeeID
                        ' The payee list is reloaded so the newly created payee appears, and then
                        ' it is looked up by ID.
                        Me.LoadOtherPayees()
                        Dim newIdx As Integer
                        ' The search starts at index 1, so the first entry is never matched. If
                        ' the new ID is not found, or the dialog is cancelled, the selection is
                        ' left as it is.
                        For newIdx = 1 To Me.cboOtherPayee.Items.Count - 1
                            If CType(Me.cboOtherPayee.Items(newIdx), ListItem).Value = newPayeeID Then
                                Me.cboOtherPayee.SelectedIndex = newIdx
                                Exit For
                            End If
                        Next
                    End If
                End Using
            End If
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpWatch.Stop()
            Call LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty, so only the entry and timing are logged for each key press.
    ''' </summary>
    Private Sub frmVendorCredit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Call LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpWatch.Stop()
            Call LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is redrawn over the whole client area on every paint.
    ''' </summary>
    Private Sub frmVendorCredit_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Call LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Call ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            Call LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stpWatch.Stop()
            Call LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region 'Events - Form

End Class
