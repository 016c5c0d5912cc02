' Turns the values on this AR entry form into one manual AR transaction and posts it. The posting
' period is checked first, and then the current transaction is reused or created and filled from
' the controls. For payment posting codes, each grid row with an amount to apply becomes an
' applied payment against that row's charge. The transaction is then wrapped in a
' TransactionProcess and posted through PostAR. Cancellation, a failed post or an exception all
' return False with the reason in eMsg.
Imports Common_Objects
Imports CaliberData
Imports ControlsLib.GridHelper

Partial Public Class frmAREntry
  Inherits DevExpress.XtraEditors.XtraForm


#Region "Constructors"


#End Region
#Region "Local Variables"
#End Region

#Region "Controls"
#End Region

#Region "Methods"
  Private Function CreateTransaction(ByRef eMsg As String) As Boolean
    Try
      Dim passPostingDate As Date = dtpPostingDate.Value
      ' If AR is closed for this client on the posting date, the user is asked to confirm, and
      ' declining ends the call with "Transaction Cancelled".
      If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mCurUnitAccount.ClientID, Enums.ClosingTypes.AR, passPostingDate) Then
        If SharedObjects.Globals.ClosedPeriodMsgBox(Me, Globals.gUsr) = False Then
          eMsg = "Transaction Cancelled"
          Return False
        End If
      End If

      ' An existing mCurTrans is reused and overwritten, which is why AppliedPayments is cleared
      ' further down before rows are added again.
      If mCurTrans Is Nothing Then
        mCurTrans = New ARTransaction
      End If
      With mCurTrans
        .ARBasis = mCurUnitAccount.ARBasis
        ' Payments are stored negated, so typing 100 for a payment code gives -100 while any other
        ' code type keeps 100.
        .Amount = IIf(DirectCast(cboPostingCodes.SelectedItem, PostingCode).Type = AlmeVo.Enums.PostingCodeTypes.Payment, -xNullFunctions.decNull(txtAmount.Text), xNullFunctions.decNull(txtAmount.Text))
        .BatchID = 0
        .ClientID = mCurUnitAccount.ClientID
        .PostingCode = CType(cboPostingCodes.SelectedItem, PostingCode)
        .PostingCodeID = CType(cboPostingCodes.SelectedItem, PostingCode).ID
        .InDispute = chkInDispute.Checked
        ' Enabled with a selection uses the selected ID, and enabled with no selection uses 0.
        ' Disabled with a selection still uses the selection, while disabled with none leaves both
        ' IDs as they were. The posting code object taken from the combo is updated too.
        If cmbCostCenter.Enabled And cmbCostCenter.SelectedItem IsNot Nothing Then
          .PostingCode.CostCenterID = CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).ID
          .CostCenterID = CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).ID
        ElseIf cmbCostCenter.Enabled And cmbCostCenter.SelectedItem Is Nothing Then
          .PostingCode.CostCenterID = 0
          .CostCenterID = 0
        ElseIf cmbCostCenter.Enabled = False And cmbCostCenter.SelectedItem IsNot Nothing Then
          .PostingCode.CostCenterID = CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).ID
          .CostCenterID = CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).ID
        End If
        ' The description falls back from the text box, to the posting code's line item
        ' description, to the posting code's ToString.
        .Description = IIf(txtDescription.Text <> "", txtDescription.Text, IIf(DirectCast(cboPostingCodes.SelectedItem, PostingCode).LineItemDescription <> "", DirectCast(cboPostingCodes.SelectedItem, PostingCode).LineItemDescription, mCurTrans.PostingCode.ToString))
        If cboPaymentType.SelectedItem IsNot Nothing Then
          .PaymentType = CType(CType(cboPaymentType.SelectedItem, ListItem).Value, AlmeVo.Enums.PaymentTypes)
        End If

        .PostingDate = dtpPostingDate.Value.ToShortDateString
        .RefNumber = txtRefNumber.Text
        .Source = Enums.TransactionSources.Manual
        .SplitLinkID = 0
        .TAcctID = mCurTransAccount.TAcctID
        .UnitAccountID = mCurUnitAccount.ID
        .AppliedPayments.Clear()
        .ACH = chkACH.Checked
        If chkACH.Checked Then
          .ACHDefinitionID = mCurACHDefID
        End If
        ' mARAmounts gains one entry on every call that gets this far.
        mARAmounts.Add(mCurTrans.Amount)

        If .PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Payment Then
          For r As Integer = 0 To dgMain.Rows.Count - 1
            ' Column 5 holds the amount to apply to the charge on that row, and rows where it is
            ' zero are skipped.
            If xNullFunctions.decNull(dgMain.Rows(r).Cells(5).Value) <> CDec(0) Then
              Dim EnteredManually As Boolean = False
              If rManual.Checked Then EnteredManually = True
              Dim dc As Common_Objects.ARTransaction = CType(dgMain.Rows(r).Tag, Common_Objects.ARTransaction)
              Dim pp As New Common_Objects.AppliedPayment(IIf(EnteredManually, Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Manual, Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Standard))

              pp.PostingDate = mCurTrans.PostingDate
              ' The applied date moves forward to the latest reversal date that is later than it
              ' and differs from the original posting date. For example, a payment dated 3/1 with
              ' a reversal on 3/10 (original 2/1) becomes 3/10.
              For Each pt As AppliedPaymentObject In dc.AppliedPaymentObjects
                If pt.LastReversalDate > pp.PostingDate And pt.LastReversalDate <> pt.OrigPostingDate Then
                  pp.PostingDate = pt.LastReversalDate
                End If
              Next


              ' An applied payment is never dated before the charge it pays.
              If pp.PostingDate < CType(dgMain.Rows(r).Tag, Common_Objects.ARTransaction).PostingDate Then pp.PostingDate = CType(dgMain.Rows(r).Tag, Common_Objects.ARTransaction).PostingDate
              pp.ARTransChargeID = CType(dgMain.Rows(r).Tag, Common_Objects.ARTransaction).ID
              pp.Amount = xNullFunctions.decNull(dgMain.Rows(r).Cells(5).Value)
              .AppliedPayments.Add(pp)
            End If
          Next
        End If
      End With


      ' The process amount comes from the raw text box value, while the transaction itself carries
      ' the signed amount.
      Dim pc As New Common_Objects.TransactionProcess(mCurTrans.CostCenterID) With {.Amount = txtAmount.Text, _
                                  .ARTransactions = New ArrayList From {mCurTrans}, _
                                  .Description = mCurTrans.Description, _
                                  .PostingCode = CType(cboPostingCodes.SelectedItem, PostingCode), _
                                  .PostingDate = dtpPostingDate.Value.ToShortDateString, _
                                  .Source = CaliberData.GeneralLedgerEntry.GLSources.AR}
      ' PostAR fills eMsg on failure, and that message is both shown and returned.
      If Not pc.PostAR(Globals.DT, 0, eMsg) Then
        MsgBox("Post Failed: " & eMsg)
        Return False
      Else
        MsgBox("Transaction Recorded")
      End If
    Catch ex As Exception
      ' Exceptions show no dialog and only pass their message back through eMsg.
      eMsg = ex.Message
      Return False
    End Try
    Return True

  End Function

  Private Sub SaveAppliedPayment()

  End Sub

#End Region


End Class
