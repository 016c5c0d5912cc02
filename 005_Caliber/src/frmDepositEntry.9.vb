' Handles the pending-batch grid's context menu on the deposit entry form. Opening the menu
' enables or shows items based on the selection and the row's deposit type. Edit reloads a batch
' row into the entry controls, Delete removes it from the pending deposit collection and the grid,
' and the payment-application item rewrites how an AR deposit is applied. Grid rows are matched to
' items in pendingDeposits.PendingDeposits through the GUID column. Every method wraps its body in
' the same timing and fault logging and rethrows any exception.
Imports System.Reflection
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraSplashScreen
Imports AlmeVo.Enums
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports System.Data.Common
Imports Common_Objects
Imports DevExpress.XtraGrid.Views.Grid
Imports Hydra
Imports PendingDepositsCollection
Imports PendingDepositsCollection.PendingDeposit

Partial Public Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Puts the form into edit mode for the first selected batch row. The order matters: FindEntry
    ''' positions the selection control before ConfigureDataEntryArea runs, and each combo list is
    ''' loaded for the client before the stored item is selected from it. bIsEditing, curEntryMode,
    ''' IndexOfRowBeingEdited and RowBeingEdited stay set after this handler returns.
    ''' </summary>
    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        ' Each method logs its entry with its arguments and starts a stopwatch; the Catch and
        ' Finally blocks below complete that pattern.
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim sTimer = Stopwatch.StartNew()
        Try
            'did we want to edit?
            'we find one mistake, so we cannot simply goto methods..
            'mainly... there is no best way to do it... we must bring back all of the variables back...
            '--we just need to re-populate the forms, and bring back the RowBeingEdited 's rowguid sNulls, so that we can find
            '---this entry, when edit is complete.

            Dim i As Integer

            ' Only an edit already in progress triggers the prompt. A Cancel result leaves the
            ' current edit untouched, and a Yes result runs btnEnter's click first, before the new
            ' row is loaded.
            If bIsEditing Then
                'warn that we are currently editing, and we must save THAT entry, in progress
                Select Case MsgBox("You are currently editing a pending deposit.  Do you wish to save your changes first?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "Save Changes")
                    Case MsgBoxResult.Cancel
                        Exit Sub
                    Case MsgBoxResult.Yes
                        btnEnter.PerformClick()
                    Case MsgBoxResult.No
                        'dont save,,, continue with the edit request.
                End Select
            End If

            bIsEditing = True
            'then... save the deposit type, and go into edit mode.
            Me.IndexOfRowBeingEdited = gvBatch.GetSelectedRows(0)
            RowBeingEdited = CType(gvBatch.GetRow(Me.IndexOfRowBeingEdited), DataRowView).Row
            ' The client is read from the data row behind the selected grid row.
            i = iNull(RowBeingEdited.Item("ClientID"), , True)
            curEntryMode = EntryModes.Edit
            lblEntryType.Text = "Edit entry for:"


            ' The stored DepositType picks the branch. A value that is neither AR nor GL leaves
            ' the entry controls unchanged, although edit mode and the label are already set.
            Select Case iNull(RowBeingEdited("DepositType"), , True)
                Case DepositTypes.AR
                    ' PerformClick raises the toolbar button's click as if the user pressed it, so
                    ' the form switches to the AR layout before the entry is searched for.
                    If tsbGLDeposits.Down Then
                        tsbARDeposits.PerformClick()
                    End If

                    ' For AR deposits the row's ContactID is the reference that FindEntry looks
                    ' up.
                    FindEntry(DepositTypes.AR, i, iNull(RowBeingEdited("ContactID"), , True))

                    'because our variables are setup... then... we can begin searching for the entry...
                    ConfigureDataEntryArea()

                    ' The transaction account list depends on the client, so it is loaded for i
                    ' before the stored TAcctID is matched against its items.
                    LoadTransactionAccounts(i)

                    ' The loop stops at the first item whose TAcctID matches. If none matches, the
                    ' combo keeps whatever selection the load left. Text is set from the row so
                    ' the saved name is shown.
                    For Each t As Common_Objects.TransactionAccount In cboTransactionAccount.Items
                        If t.TAcctID = iNull(RowBeingEdited("TAcctID"), , True) Then
                            cboTransactionAccount.SelectedItem = t
                            cboTransactionAccount.Text = sNull(RowBeingEdited("TransactionAccount"), , True)
                            Exit For
                        End If
                    Next

                    ' Posting codes follow the same pattern: the list is loaded for the client,
                    ' then the item whose ID equals PostingCodeID is selected.
                    LoadPostingCodes(i)

                    For Each pc As CaliberData.PostingCode In cboPostingCode.Items
                        If pc.ID = iNull(RowBeingEdited("PostingCodeID"), , True) Then
                            cboPostingCode.SelectedItem = pc
                            cboPostingCode.Text = sNull(RowBeingEdited("PostingCode"), , True)
                            Exit For
                        End If
                    Next

                    LoadCostCenters(i)

                    ' Cost centers are ListItems, so the match compares each item's Value with
                    ' CostCenterID and shows the item's own Text.
                    For Each cc As ListItem In cboCostCenter.Items
                        If iNull(cc.Value, , True) = iNull(RowBeingEdited("CostCenterID"), , True) Then
                            cboCostCenter.SelectedItem = cc
                            cboCostCenter.Text = cc.Text
                            Exit For
                        End If
                    Next

                    ' The remaining fields are copied straight from the row. The label joins two
                    ' columns with a comma; for example, Owner "A" and Address "B" give "A, B".
                    dpPostingDate.Value = dNull(RowBeingEdited("PostingDate"), , True)
                    txtAmount.Text = decNull(RowBeingEdited("Amount"), , True)
                    txtRefNumber.Text = sNull(RowBeingEdited("RefNumber"), , True)
                    txtDescription.Text = sNull(RowBeingEdited("Description"), , True)
                    chkAddToDepositSlip.Checked = bNull(RowBeingEdited("DepositSlip"), , True)
                    lblSelection.Text = sNull(RowBeingEdited("Owner"), , True) & ", " & sNull(RowBeingEdited("Address"), , True)

                ' GL deposits use CreditGLAccountID as the reference, and they use a debit account
                ' list in place of the transaction account and posting code lists.
                Case DepositTypes.GL
                    If tsbARDeposits.Down Then
                        tsbGLDeposits.PerformClick()
                    End If

                    FindEntry(DepositTypes.GL, i, iNull(RowBeingEdited("CreditGLAccountID"), , True))

                    ConfigureDataEntryArea()

                    LoadDebitAccounts(i)

                    For Each da As ListItem In cboDebitGLAccount.Items
                        If iNull(da.Value, , True) = iNull(RowBeingEdited("DebitGLAccountID"), , True) Then
                            cboDebitGLAccount.SelectedItem = da
                            cboDebitGLAccount.Text = sNull(RowBeingEdited("DebitGLAccount"), , True)
                            Exit For
                        End If
                    Next

                    LoadCostCenters(i)

                    For Each cc As ListItem In cboCostCenter.Items
                        If iNull(cc.Value, , True) = iNull(RowBeingEdited("CostCenterID"), , True) Then
                            cboCostCenter.SelectedItem = cc
                            cboCostCenter.Text = cc.Text
                            Exit For
                        End If
                    Next

                    dpPostingDate.Value = dNull(RowBeingEdited("PostingDate"), , True)
                    txtAmount.Text = decNull(RowBeingEdited("Amount"), , True)
                    txtRefNumber.Text = sNull(RowBeingEdited("RefNumber"), , True)
                    txtDescription.Text = sNull(RowBeingEdited("Description"), , True)
                    chkAddToDepositSlip.Checked = bNull(RowBeingEdited("DepositSlip"), , True)
                    ' For GL rows the label combines the Client and CreditGLAccount columns
                    ' instead of owner and address.
                    lblSelection.Text = sNull(RowBeingEdited("Client"), , True) & ", " & sNull(RowBeingEdited("CreditGLAccount"), , True)
            End Select

            ' If focus ends on a WinForms TextBox, its whole text is selected so typing replaces
            ' the loaded value.
            If ActiveControl IsNot Nothing Then
                If TypeOf ActiveControl Is TextBox Then
                    CType(ActiveControl, TextBox).SelectAll()
                End If
            End If
        Catch ex As Exception
            ' The fault is logged, then Throw rethrows the same exception with its stack intact.
            ' Finally records the elapsed milliseconds on success and on failure.
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the selection control for the deposit type and positions it on the entry identified
    ''' by ClientID and RefID.
    ''' </summary>
    Private Sub FindEntry(typ As AlmeVo.Enums.DepositTypes, ClientID As Integer, RefID As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {typ, ClientID, RefID}, False)
        Dim sTimer = Stopwatch.StartNew()
        Try
            Select Case typ
                Case DepositTypes.AR
                    ' StartOver(True) runs before any search in both branches, so the lookup
                    ' starts from a reset control.
                    uSO.StartOver(True)
                    ' A client is looked up only when the clients combo is visible; otherwise the
                    ' grid is searched as it stands after the reset.
                    If uSO.cboClients.Visible Then
                        'do we need to select a client?
                        uSO.FindClient(ClientID)
                    End If

                    ' Every row is scanned with no early exit, so each row whose ContactID equals
                    ' RefID gets selected, not only the first.
                    For i As Integer = 0 To uSO.gvMain.RowCount - 1
                        If uSO.gvMain.GetDataRow(i).Item("ContactID") = RefID Then
                            uSO.gvMain.SelectRow(i)
                        End If
                    Next
                Case DepositTypes.GL
                    uSGL.StartOver(True)
                    ' The GL control does its own lookup using both the client and the credit
                    ' account reference.
                    uSGL.FindEntry(ClientID, RefID)
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected batch row after a Yes confirmation. The pending deposit is removed from
    ''' the collection while the grid row still exists, then the row is deleted and BatchTotal runs
    ''' on what remains.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim sTimer = Stopwatch.StartNew()
        Try
            ' Only a Yes answer proceeds; No closes the prompt with nothing changed.
            If vbYes = MsgBox("Are you sure you want to delete this pending batch record?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") Then
                'this now removes from a collection.
                RemovePendingDepositForSelectedRow()

                gvBatch.DeleteRow(gvBatch.GetSelectedRows()(0))
                BatchTotal()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim sTimer = Stopwatch.StartNew()
        Try
            ' Edit and Delete are enabled only when a row is selected, which keeps their use of
            ' GetSelectedRows index 0 within range.
            EditToolStripMenuItem.Enabled = gvBatch.SelectedRowsCount > 0
            DeleteToolStripMenuItem.Enabled = gvBatch.SelectedRowsCount > 0
            ' Both payment-application items start hidden on each opening and are shown again only
            ' for an AR row, so a GL row or an empty selection never offers them.
            ViewChangeApplicationOfPaymentToolStripMenuItem.Visible = False
            ToolStripMenuItem1.Visible = False

            If gvBatch.SelectedRowsCount > 0 Then
                If CType(gvBatch.GetRow(gvBatch.GetSelectedRows(0)), System.Data.DataRowView).Row("DepositType") = DepositTypes.AR Then
                    ViewChangeApplicationOfPaymentToolStripMenuItem.Visible = True
                    ToolStripMenuItem1.Visible = True
                    ContextMenuStrip1.AutoSize = True
                Else
                    ' For a non-AR row, automatic sizing is turned off and the menu is given a
                    ' fixed size of 100 by 48 pixels.
                    ContextMenuStrip1.AutoSize = False
                    ContextMenuStrip1.Width = 100
                    ContextMenuStrip1.Height = 48
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the application-of-payment dialog for the selected AR row and rewrites that deposit's
    ''' payment applications from the result. Any result other than OK changes nothing.
    ''' </summary>
    Private Sub ViewChangeApplicationOfPaymentToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ViewChangeApplicationOfPaymentToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim sTimer = Stopwatch.StartNew()
        Try
            Dim rowIndex As Integer = gvBatch.GetSelectedRows(0)
            ' As in edit, the data row is taken from the grid for the selected row handle.
            Dim aopForm As New frmDepositEntryAppOfPayment(gvBatch.GetDataRow(rowIndex), GetPaymentApplicationsForSelectedRow())

            Dim pendingDeposit = GetPendingDepositForSelectedRow()

            If Not pendingDeposit Is Nothing And Not aopForm Is Nothing Then
                If aopForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Choosing auto-apply stores Nothing through the setter instead of an empty
                    ' list.
                    If aopForm.rAutoApply.Checked Then
                        SetPaymentApplicationsForSelectedRow(Nothing)
                    Else
                        ' Every other choice replaces the list, discarding all earlier
                        ' applications before the new ones are added.
                        pendingDeposit.PaymentApplications = New List(Of PendingDepositsCollection.PendingDeposit.PaymentApplication)

                        If aopForm.rDoNotApply.Checked Then

                            ' Do-not-apply is recorded as one application with amount 0 and charge
                            ' ID 0.
                            Dim pa = New PendingDepositsCollection.PendingDeposit.PaymentApplication(Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.DoNotApply)

                            'record a 0 dollar transaction.
                            pa.Amount = 0

                            pa.DEApplicationType = PendingDepositsCollection.PendingDeposit.PaymentApplication.DEApplicationTypes.DoNotApply
                            pa.ARTransChargeID = 0
                            pa.MyApplicationType = Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.DoNotApply


                            pendingDeposit.PaymentApplications.Add(pa)

                        Else

                            ' Each dialog row becomes one manual application: the amount comes
                            ' from the Apply column and the charge ID from the ARTransaction in
                            ' the row's Tag. Rows with a zero amount are added too.
                            For Each gvRow As DataGridViewRow In aopForm.dgMain.Rows
                                Dim pa = New PendingDepositsCollection.PendingDeposit.PaymentApplication(Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.ApplyToSpecificInvoice)

                                pa.Amount = decNull(gvRow.Cells(aopForm.colApply.Name).Value, , True)
                                pa.DEApplicationType = PendingDepositsCollection.PendingDeposit.PaymentApplication.DEApplicationTypes.Manual 'this gets stored in the DB
                                pa.ARTransChargeID = iNull(CType(gvRow.Tag, ARTransaction).ID, , True)
                                pa.MyApplicationType = Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.ApplyToSpecificInvoice

                                pendingDeposit.PaymentApplications.Add(pa)
                            Next
                        End If
                    End If
                End If
            End If
            ' The dialog is disposed whether or not the user confirmed.
            aopForm.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Scans the collection in order and returns the first deposit whose GUID matches, or Nothing
    ''' when none matches.
    ''' </summary>
    Private Function GetPendingDepositForGUID(depositGuid As Guid) As PendingDepositsCollection.PendingDeposit
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {depositGuid}, False)
        Dim sTimer = Stopwatch.StartNew()
        Try
            Dim pd As PendingDepositsCollection.PendingDeposit
            For Each pdItem As PendingDepositsCollection.PendingDeposit In pendingDeposits.PendingDeposits
                If pdItem.GUID = depositGuid Then
                    pd = pdItem
                    Exit For
                End If
            Next
            Return pd
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Function

    Private Function GetPendingDepositForSelectedRow() As PendingDepositsCollection.PendingDeposit
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Deposit Entry", False)
        Dim sTimer = Stopwatch.StartNew()
        Try
            ' The selected row's GUID column is the key that links the grid row to its pending
            ' deposit. The scan below matches on it in the same way as GetPendingDepositForGUID.
            Dim rowGuid As Guid = gNull(CType(gvBatch.GetRow(gvBatch.GetSelectedRows(0)), System.Data.DataRowView).Row("GUID"), , True)

            Dim pd As PendingDepositsCollection.PendingDeposit

            For Each pdItem As PendingDepositsCollection.PendingDeposit In pendingDeposits.PendingDeposits
                If pdItem.GUID = rowGuid Then
                    pd = pdItem
                    Exit For
                End If
            Next
            Return pd
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sTimer.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Function


End Class
