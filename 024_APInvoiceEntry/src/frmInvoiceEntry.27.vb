' Holds the save, save-and-next, next, line-item-detail and delete-line-item handlers of the
' invoice entry form, plus a lookup of whether a GL account is inactive. Both save handlers start
' bwInvoiceSave and then show a modal status dialog, reading mbInvoiceSaved only after that dialog
' returns. Navigation walks mARInvoices through mCurrIndex, loads each invoice into curInvoice and
' sets mEditStatus from its voided, posting and payment state. Line-item edits write back to the
' InvoiceLineItem object and its grid row, and mark the item's state so a later save can act on
' it.
Imports Caliber.AP.BLL
Imports CaliberData
Imports Caliber.Exceptions
Imports CaliberDocuments
Imports Common_Objects
Imports Alerts
Imports AP
Imports APApplicationLayer
Imports LoggingService
Imports System.Reflection
Imports AlmeVo

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Member Variables"

#End Region

    ''' <summary>
    ''' Saves the current invoice and, on success, resets the form for a new entry while keeping the
    ''' client or code selection flow. The temporary button state is switched off for the whole save
    ''' and restored on both outcomes.
    ''' </summary>
    Private Sub btnSaveNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveNew.Click
        Try
            mbSaveAndNew = True
            mApprovalMode = False

            btnSaveNext.Visible = False
            btnNext.Visible = False
            pnlStatus.Visible = True

            SetTempButtonState(False)

            UpdateTotal()

            Try
                ' Only an unsaved invoice (ID zero or below) takes the documents from the
                ' documents grid; a failure here is logged as a warning and the save still goes
                ' ahead.
                If curInvoice.InvoiceID <= 0 Then
                    For i = 0 To uDocs.dgDocs.AllRows.Count - 1
                        Dim doc As CommonClasses.Document = uDocs.dgDocs.AllRows(i).Tag
                        curInvoice.Documents.Add(doc)
                    Next
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodInfo.GetCurrentMethod.Name).Warning(ex, ex.Message)
            End Try

            ' A failed vendor validation exits before any save starts, leaving the temporary
            ' buttons in the state set above.
            If rVendor.Checked Then
                If Not ValidateVendors() Then
                    Exit Sub
                End If
            End If

            bwInvoiceSave = New System.ComponentModel.BackgroundWorker
            bwInvoiceSave.RunWorkerAsync()

            ' ShowDialog blocks this handler until the status form closes, so mbInvoiceSaved is
            ' not checked until then.
            fStat = New Common_Objects.frmStatus("Saving Invoice", True, False, False)
            fStat.ShowDialog()

            If mbInvoiceSaved Then
                mEditStatus = EditStatuses.UnlockEverything

                SetTempButtonState(True)
                ClearFormForNew()

                If Not curInvoice Is Nothing Then
                    LoadDocuments()
                End If

                Dim ctl As Object = Nothing
                ' Whichever of the client and code panels sits further left gets focus, and that
                ' combo is passed as the sender to the two selection handlers run below.
                If pnlClient.Left < pnlCode.Left Then
                    cboClients.Focus()
                    ctl = cboClients
                    cboClients.Focus()
                Else
                    cboCodes.Focus()
                    ctl = cboCodes
                    cboCodes.Focus()
                End If

                cboClients_SelectedIndexChanged(ctl, e)
                cboPaymentMethods_SelectedIndexChanged(ctl, e)
                ClearVendorSection()
            Else
                SetTempButtonState(True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            _logger.ForContext("MethodName", MethodInfo.GetCurrentMethod.Name).Error(ex, ex.Message)
        End Try

        FsThemeFix()
    End Sub
    ''' <summary>
    ''' Saves the current invoice and moves to the next one in mARInvoices. Both navigation buttons
    ''' are disabled for the duration so a second click cannot start another save, and they are
    ''' re-enabled on a validation failure.
    ''' </summary>
    Private Sub btnSaveNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveNext.Click
        Try
            btnNext.Enabled = False
            btnSaveNext.Enabled = False

            If rVendor.Checked Then
                If Not ValidateVendors() Then
                    btnNext.Enabled = True
                    btnSaveNext.Enabled = True
                    Exit Sub
                End If
            End If

            RaiseEvent NextInvoice()

            mbSaveHappened = True
            bwInvoiceSave = New System.ComponentModel.BackgroundWorker
            bwInvoiceSave.RunWorkerAsync()

            fStat = New Common_Objects.frmStatus("Saving Invoice", True, False, False)
            fStat.ShowDialog()

            If mbInvoiceSaved Then
                ' Example: with three invoices and mCurrIndex at 1, the index becomes 2, the third
                ' invoice loads, and since Count equals index plus one the Next buttons are
                ' hidden.
                mCurrIndex += 1
                If mARInvoices.Count > mCurrIndex Then
                    curInvoice = GetInvoice(CInt(mARInvoices(mCurrIndex)))
                    If mARInvoices.Count = (mCurrIndex + 1) Then
                        btnNext.Visible = False
                        btnSaveNext.Visible = False
                    End If
                Else
                    Exit Sub
                End If

                LoadCurrentInvoice()

                If Not curInvoice Is Nothing Then
                    If curInvoice.Voided Then
                        mEditStatus = EditStatuses.ReadOnly
                    ElseIf curBasis = Enums.AccountingBasis.Accrual And chkPostToGL.Checked = True Or curInvoice.Payments.Count > 0 Then
                        mEditStatus = EditStatuses.GLItemsExist
                    End If
                End If
            End If

            btnNext.Enabled = True
            btnSaveNext.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            _logger.ForContext("MethodName", MethodInfo.GetCurrentMethod.Name).Error(ex, ex.Message)
        End Try

        FsThemeFix()
    End Sub
    ''' <summary>
    ''' Moves to the next invoice without saving, using the same index rules as save-and-next, then
    ''' applies the edit status to the form's controls with SetSettingsBasedOnEditStatus.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        btnNext.Enabled = False
        btnSaveNext.Enabled = False

        RaiseEvent NextInvoice()
        mCurrIndex += 1
        If mARInvoices.Count > mCurrIndex Then
            curInvoice = GetInvoice(CInt(mARInvoices(mCurrIndex)))
            If mARInvoices.Count = (mCurrIndex + 1) Then
                btnNext.Visible = False
                btnSaveNext.Visible = False
            End If

            LoadCurrentInvoice()
            If Not curInvoice Is Nothing Then
                If curInvoice.Voided Then
                    mEditStatus = EditStatuses.ReadOnly
                ElseIf curBasis = Enums.AccountingBasis.Accrual And chkPostToGL.Checked = True Or curInvoice.Payments.Count > 0 Then
                    mEditStatus = EditStatuses.GLItemsExist
                End If
            End If
            SetSettingsBasedOnEditStatus()
            btnNext.Enabled = True
            btnSaveNext.Enabled = True
            FsThemeFix()
        End If
    End Sub

    Private Sub ShowLineItemDetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowLineItemDetailsToolStripMenuItem.Click
        ' Pending grid edits are committed first, so the amount read below is the value currently
        ' shown in the row.
        gvILIS.PostEditor()
        gvILIS.UpdateCurrentRow()

        If gvILIS.SelectedRowsCount > 0 Then
            Dim row As Integer = gvILIS.FocusedRowHandle
            ' A negative handle means focus is not on a data row, so there is no line item to
            ' open.
            If row < 0 Then
                MessageBox_THREADSAFE(Me, "There are no line items to adjust.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            Dim LineItem As APClasses.InvoiceLineItem = Me.Item(row)
            ' The row's old amount is kept so the extended total can be adjusted by the difference
            ' after the dialog closes.
            Dim InvoiceAmount As Decimal = decNull(gvILIS.GetRowCellValue(row, "Amount"), 0, True, Nothing)

            Dim bHasPayment As Boolean = False

            If Not curInvoice Is Nothing AndAlso Not curInvoice.Payments Is Nothing AndAlso curInvoice.Payments.Count > 0 Then bHasPayment = True

            ' The dialog receives the edit status, whether payments exist, and whether the invoice
            ' is on hold or rejected.
            Dim f As New frmLineItemDetails(LineItem, arGLExpense, arCostCenter, curBasis, mEditStatus, bHasPayment, bOnHold Or bRejected)
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim bVendChanged As Boolean = False

                With f
                    LineItem.VendorCode = .VendorCode
                    LineItem.Description = .Description
                    LineItem.LongDescription = .LongDescription
                    LineItem.ExpenseGLAccountID = .ExpenseGLAccountID

                    LineItem.Amount = .Amount
                    LineItem.CostCenterID = f.CostCenterID
                    LineItem.Quantity = .Quantity
                    LineItem.UnitOfMeasure = .UnitOfMeasure
                    LineItem.UnitPrice = .UnitPrice
                    LineItem.Is1099Item = .Is1099Item
                    ' The manual vendor credit is overwritten only when the dialog returns a
                    ' different value.
                    If LineItem.ManualVendorCredit <> .VendorCredit Then
                        LineItem.ManualVendorCredit = .VendorCredit
                        bVendChanged = True
                    End If
                    LineItem.VendorCredit = .VendorCredit
                    LineItem.Adjustment = .Adjustement
                    LineItem.WorkOrderNumber = .WorkOrder
                End With

                ' LoadCell is given the focused row handle plus one, while Item and
                ' GetRowCellValue above use the handle unchanged.
                row += 1
                With LineItem
                    LoadCell(row, "Code", .VendorCode)
                    LoadCell(row, "Description", .Description)
                    LoadCell(row, "Long Description", .LongDescription)
                    LoadCell(row, "Expense GL Account", .ExpenseGLAccountID)
                    LoadCell(row, "Amount", .Amount)
                    LoadCell(row, "Cost Center", .CostCenterID)
                    LoadCell(row, "Quantity", .Quantity)
                    LoadCell(row, "Unit Of Measure", .UnitOfMeasure)
                    LoadCell(row, "Unit Price", .UnitPrice)
                    LoadCell(row, "1099 Item", .Is1099Item)
                    LoadCell(row, "Adjustment", .Adjustment)
                    LoadCell(row, "Work Order #", .WorkOrderNumber)
                    ' Posting Date is shown blank when the date is not after the empty-date value
                    ' from dNull, or when the invoice is not AP-posted and Post to GL is
                    ' unchecked.
                    LoadCell(row, "Posting Date", dNull(IIf(.PostingDate <= dNull(Nothing, 0, True) Or (Not curInvoice.APPosted And Not chkPostToGL.Checked), "", .PostingDate), 0, True))
                    LoadCell(row, "Vendor Credit", .ManualVendorCredit)
                    ' Example: an old amount of 100 and a new amount of 150 raise ExtendedTotal by
                    ' 50.
                    ExtendedTotal = ExtendedTotal - InvoiceAmount + .Amount
                End With

                ' Marking the item dirty records the edit on the object itself, not just on the
                ' grid.
                LineItem.State = Enums.ObjectStates.dirty
                UpdateTotal()
            End If
        End If

        FsThemeFix()
    End Sub
    Private Sub DeleteLineItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteLineItemToolStripMenuItem.Click
        ' Deletion is offered only when every part of the invoice is unlocked and a row is
        ' selected.
        If gvILIS.SelectedRowsCount And mEditStatus = EditStatuses.UnlockEverything Then
            If MessageBox_THREADSAFE(Me, "Are you sure you want to delete this line item?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim iRow As Integer = 0
                iRow = gvILIS.FocusedRowHandle
                ' The line item is read before DeleteRow, while the focused handle still points at
                ' its row.
                Dim LineItem As APClasses.InvoiceLineItem = Me.Item(iRow)
                gvILIS.DeleteRow(iRow)

                If Not LineItem Is Nothing Then
                    ' A line item that was never saved is dropped from the collection; a saved one
                    ' stays in it with the deleted state.
                    If LineItem.State = Enums.ObjectStates.[new] Then
                        curInvoice.LineItems.Remove(LineItem)
                    Else : LineItem.State = Enums.ObjectStates.deleted
                    End If
                End If
            End If
        End If

        FsThemeFix()
    End Sub

    ''' <summary>
    ''' Returns the Inactive flag of the given account from the Accounts table; if the query does
    ''' not succeed it returns False, so the account counts as active.
    ''' </summary>
    Private Function IsGLAccountInactive(ByVal accountId As Integer) As Boolean
        Dim AccountInactive As Boolean
        Dim str As String

        str = "SELECT" & vbTab & "Inactive FROM Accounts WHERE AccountID=" & accountId

        Dim ErrMsg As String
        If DT.SelectScalarObject(str, AccountInactive, "b", ErrMsg) Then
            Return AccountInactive
        Else
            Return False
        End If
    End Function

End Class
