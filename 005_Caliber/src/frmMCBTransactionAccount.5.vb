' Toolbar, menu and form-event handlers for a form that shows the transactions of one transaction
' account in the gvmain grid, alongside a grid of accounts and their balances. The handlers share
' ARTCollection, SourceDT and gvmain, and they rely on a row handle or row index in SourceDT
' matching the same index in ARTCollection. Actions that change data go through the DT data object
' and then reload the account, either by ReloadThisTransactionAccount or by
' LoadTransactionAccount_THREADED. The most involved path posts a partial credit against a charge,
' frees any applied payments the credit would exceed, and then links the credit to the charge.
' View changes such as showing reversals, showing the notation column and resizing the form are
' saved through SaveSettings.
Imports AlmeVo
Imports APApplicationLayer
Imports MCBClasses.MCBTransactions
Imports System.ComponentModel
Imports DevExpress.Utils
Imports CaliberData
Imports Caliber.Base.Events
Imports SharedObjects

Partial Public Class frmMCBTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Member variables "
#End Region

#Region "Delegates for Threading"
    ''' <summary>
    ''' Delegate signatures for UI updates that must run on the form's thread, such as setting a
    ''' label's text and visibility or binding a grid to a DataTable.
    ''' </summary>
    Private Delegate Sub DEL_SetlblTodaysBalanceText(sText As String, bVisible As Boolean)
    Private Delegate Sub DEL_ClearDGMain()
    Private Delegate Sub DEL_ClearDGSelection()
    Private Delegate Sub DEL_SetDGDataSource(dg As DevExpress.XtraGrid.GridControl, dt As DataTable)
    Private Delegate Sub DEL_SetDGColumnWidths(dg As DevExpress.XtraGrid.GridControl)
    Private Delegate Sub DEL_ShowFrmView()
    Private Delegate Sub DEL_ShowFrmEdit()
    Private Delegate Sub DEL_RefreshMe()
    Private Delegate Sub DEL_Close()

#End Region

    Private Sub tsbChangeTransactionAccounts_Click(sender As Object, e As EventArgs) Handles tsbChangeTransactionAccounts.ItemClick

        ' Each account row's Tag holds its TransactionAccount, and it becomes an ID and text pair
        ' for the transfer dialog to choose from.
        Dim al As New ArrayList

        For Each D As DataGridViewRow In dgTAccts.AllRows
            Dim C As New SharedObjects.ComboObj(CType(D.Tag, Common_Objects.TransactionAccount).TAcctID, D.Tag.ToString)
            al.Add(C)
        Next

        ' The current account's ID is passed so the dialog knows the source account for the move.
        Dim F As New frmTransferTransactions(ARTCollection, al, CustomColors, Me.mCurUnitTransactionAccount.TAcctID)
        If F.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Column 1 of dgTAccts holds the balance, and a row must be selected. The net change
            ' is added to the selected account and taken from the target, so the total is kept.
            ' For example, with a selected balance of 500, a target balance of 300 and a change of
            ' 120, the rows become 620 and 180.
            Dim Bal As Decimal = dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 1)
            dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 1, Bal + F.NetValueChange)

            For Each R As DataGridViewRow In dgTAccts.AllRows
                If CType(R.Tag, Common_Objects.TransactionAccount).TAcctID = F.NewTransactionAccount Then

                    Bal = dgTAccts.GetCellValue(R, 1)
                    dgTAccts.SetCellValue(R, 1, Bal - F.NetValueChange)

                End If
            Next

            ' The account's own transaction list is reloaded after the balance cells are adjusted.
            ReloadThisTransactionAccount()
        End If
    End Sub

#Region " Additional Form Settings "

    Private Sub tsbShowReversals_Click(sender As Object, e As EventArgs) Handles tsbShowReversals.ItemClick
        ' Once the data source is switched, the running balance is rebuilt over the rows that are
        ' still visible. Hidden rows keep their old Balance value.
        SwitchDataSource()
        Dim bal As Decimal = 0
        For Each v As Object In ARTCollection
            ' IndexOf maps each transaction to its row, on the rule that ARTCollection and
            ' SourceDT share the same order. For example, with visible amounts of 100 and 50 and a
            ' hidden amount of -30 between them, the balances are 100 and 150.
            If RowVisibility(ARTCollection.IndexOf(v)) = True Then
                bal += v.Amount
                SourceDT.Rows(ARTCollection.IndexOf(v))("Balance") = bal
            End If
        Next
        pnlMain.Refresh()
        SaveSettings()
    End Sub

    Private Sub tsbNotationColumn_Click(sender As Object, e As EventArgs) Handles tsbNotationColumn.ItemClick
        ' The column follows the pressed state of the toggle, and the caption is then chosen from
        ' colText's visibility.
        gvmain.Columns("Notation").Visible = tsbNotationColumn.Down
        If colText.Visible Then
            tsbNotationColumn.Caption = "Hide Notation Column"
        Else
            tsbNotationColumn.Caption = "Show Notation Column"
        End If
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Posts a credit for part of the selected charge. When the charge already has more applied to
    ''' it than the credit leaves open, payments are unapplied until the credit fits, and then the
    ''' credit is applied to the charge.
    ''' </summary>
    Private Sub mniPartialCreditReversal_Click(sender As Object, e As EventArgs)
        Dim sIdent As String
        If gvmain.SelectedRowsCount > 0 Then
            sIdent = ""
            ' The first selected row handle is used directly as an index into ARTCollection.
            Dim curtrans As Common_Objects.ARTransaction = CType(Me.ARTCollection.Item(gvmain.GetSelectedRows(0)), Common_Objects.ARTransaction)
            Using fReverse As New frmPartialCredit(-2, curtrans)
                Dim trans As New Common_Objects.ARTransaction

                Dim pc As PostingCode = Nothing

                Dim sErrorDescription As String = ""


                If fReverse.ShowDialog() <> DialogResult.Cancel Then
                    ' A credit equal to the whole charge is passed to the full reversal menu item
                    ' instead. Answering No cancels the action.
                    If fReverse.CreditAmount = curtrans.Amount Then
                        If MsgBox("You are attempting to post a partial reversal for the full amount of the original charge." & _
                                  "  This would be a charge reversal, would you like to continue and reverse the full charge?", vbYesNo + vbQuestion, "Confirm") <> MsgBoxResult.No Then
                            ReverseEntryToolStripMenuItem.PerformClick()
                        Else
                            Exit Sub
                        End If
                    Else
                        ' The credit needs the inverse posting code of the charge. If no such code
                        ' is found, the action stops before anything is posted.
                        If GetInversePostingCodeForCredit(curtrans.PostingCode, pc, sErrorDescription) = False Then
                            MsgBox(sErrorDescription, vbExclamation + vbOKOnly, gBrandName)
                            Exit Sub
                        End If
                        ' The credit is stored as a negative amount and copies the charge's
                        ' client, cost center, group and account links, so it posts against the
                        ' same account.
                        trans.Amount = fReverse.CreditAmount * -1
                        trans.ARBasis = GetClientARBasis(curtrans.ClientID)
                        trans.CCID = curtrans.CCID
                        trans.CostCenterID = curtrans.CostCenterID
                        trans.Description = fReverse.Description
                        trans.GroupID = curtrans.GroupID
                        trans.ClientID = curtrans.ClientID
                        trans.Source = AlmeVo.Enums.TransactionSources.None
                        trans.TAcctID = curtrans.TAcctID
                        trans.UnitAccountID = curtrans.UnitAccountID

                        trans.PostingCode = pc
                        trans.PostingCodeID = pc.ID

                        trans.PostingDate = fReverse.PostingDate

                        trans.PartialCreditReversal = True
                        trans.PartialReversalID = curtrans.ID
                        trans.PaymentType = AlmeVo.Enums.PaymentTypes.SystemCredit
                        trans.SupportingText = fReverse.Reason
                        Dim sQ As String
                        Dim al As New ArrayList

                        al.Add(trans)

                        Dim tp As New Common_Objects.TransactionProcess(al, trans.Amount, trans.PostingCode, trans.Description, trans.PostingDate, CaliberData.GeneralLedgerEntry.GLSources.None, False, trans.CostCenterID)

                        ' Nothing below runs unless the credit transaction posts.
                        If tp.PostAR(DT, 0, sErrorDescription, False) = False Then
                            MsgBox(sErrorDescription, vbExclamation + vbOKOnly, gBrandName)
                        Else
                            'fix partial payments
                            If curtrans.Amount - curtrans.AppliedAmount < Math.Abs(trans.Amount) Then
                                'reapply payments
                                Dim ds As New DataSet
                                ' The applied payments of the charge are loaded only when its open
                                ' balance (Amount - AppliedAmount) is smaller than the credit.
                                sQ = "EXEC [LoadAppliedPaymentsByChargeTransactionID] " & iNull(curtrans.ID, 1, True)
                                sErrorDescription = ""
                                DT.SelectFill(sQ, "APDetail", ds, sErrorDescription)
                                If sErrorDescription <> "" Then
                                    MsgBox(sErrorDescription, vbExclamation + vbOKOnly, gBrandName)
                                    Exit Sub
                                End If


                                ' nAmt is the part of the credit still to be freed from applied
                                ' payments. It starts at the part of the credit above the charge's
                                ' open balance.
                                Dim nAmt As Decimal = Math.Abs(trans.Amount) - (curtrans.Amount - curtrans.AppliedAmount)
                                ' For example, a charge of 100 with 80 applied has 20 open. A
                                ' credit of 50 then gives nAmt = 30.
                                Dim bDone As Boolean = False
                                ' First pass looks for applied payments that exactly equal nAmt,
                                ' ignoring earlier partial credit reversals. Only the first exact
                                ' match is cleared.
                                For Each foundRow As DataRow In ds.Tables("APDetail").Select("PartialCreditReversal = 0 AND Amount = " & decNull(nAmt, 1, True, Nothing))
                                    ' Clears the one applied payment that matches nAmt exactly,
                                    ' dated at the credit's posting date and recorded against the
                                    ' current user.
                                    sQ = "EXEC ClearAppliedPaymentByAppliedPaymentID " & iNull(foundRow("ID"), 1, True) & ", " & dNull(trans.PostingDate, 1, True) & "," & iNull(gUsr.RefID, 1, True)
                                    DT.ExecuteSQL(sQ, sErrorDescription, Nothing)
                                    If sErrorDescription <> "" Then
                                        MsgBox(sErrorDescription, vbExclamation + vbOKOnly, gBrandName)
                                        Exit Sub
                                    End If
                                    bDone = True
                                    Exit For
                                Next

                                If bDone = False Then

                                    ' If no payment matches exactly, non-reversal payments are
                                    ' taken in table order until nAmt is covered. For example,
                                    ' with payments of 10 and 25 and nAmt 30, the 10 is cleared,
                                    ' which leaves 20. The 25 is then cleared and reposted as 5.
                                    For Each foundrow As DataRow In ds.Tables("APDetail").Select("PartialCreditReversal = 0")
                                        If decNull(foundrow("Amount"), 0, True, Nothing) > nAmt Then
                                            'clear and partial this one
                                            sQ = "EXEC [ClearAndRepostAppliedPaymentByAppliedPaymentID] " & iNull(foundrow("ID"), 1, True) & ", " & dNull(trans.PostingDate, 1, True) & ","
                                            ' The reposted part keeps whatever this payment has
                                            ' above nAmt.
                                            sQ &= decNull(CDec(decNull(foundrow("Amount"), 0, True, Nothing) - nAmt), 1, True, Nothing)    ' <-- this is the amount for the new partial
                                            sQ &= "," & iNull(gUsr.RefID, 1, True)

                                            DT.ExecuteSQL(sQ, sErrorDescription, Nothing)
                                            If sErrorDescription <> "" Then
                                                MsgBox(sErrorDescription, vbExclamation + vbOKOnly, gBrandName)
                                                Exit Sub
                                            End If

                                            ' This branch ends the loop through bDone, so nAmt is
                                            ' not used again after this point.
                                            nAmt -= decNull(foundrow("Amount"), 0, True, Nothing)

                                            bDone = True
                                        ElseIf decNull(foundrow("Amount"), 0, True, Nothing) = nAmt Then
                                            'just clear this one
                                            sQ = "EXEC ClearAppliedPaymentByAppliedPaymentID " & iNull(foundrow("ID"), 1, True) & ", " & dNull(trans.PostingDate, 1, True) & "," & iNull(gUsr.RefID, 1, True)
                                            DT.ExecuteSQL(sQ, sErrorDescription, Nothing)
                                            If sErrorDescription <> "" Then
                                                MsgBox(sErrorDescription, vbExclamation + vbOKOnly, gBrandName)
                                                Exit Sub
                                            End If

                                            nAmt -= decNull(foundrow("Amount"), 0, True, Nothing)

                                            bDone = True
                                        Else
                                            'clear em

                                            sQ = "EXEC ClearAppliedPaymentByAppliedPaymentID " & iNull(foundrow("ID"), 1, True) & ", " & dNull(trans.PostingDate, 1, True) & "," & iNull(gUsr.RefID, 1, True)
                                            ' A payment smaller than what is left is cleared in
                                            ' full, and the loop moves on to the next one.
                                            DT.ExecuteSQL(sQ, sErrorDescription, Nothing)
                                            If sErrorDescription <> "" Then
                                                MsgBox(sErrorDescription, vbExclamation + vbOKOnly, gBrandName)
                                                Exit Sub
                                            End If

                                            nAmt -= decNull(foundrow("Amount"), 0, True, Nothing)
                                        End If

                                        If bDone Then
                                            Exit For
                                        End If
                                    Next
                                End If

                            End If

                            'now clear the reverseto payment from the chargerow
                            Dim AP As New Common_Objects.AppliedPayment(Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.PartialCreditReversal)
                            ' Links the credit to the charge as a partial credit reversal applied
                            ' payment for the positive credit amount.
                            AP.Amount = Math.Abs(trans.Amount)
                            AP.ARTransChargeID = curtrans.ID
                            AP.ARTransPaymentID = trans.ID

                            Dim dc As DateTime
                            Dim dp As DateTime

                            Dim al2 As New ArrayList
                            al2.Add(curtrans.PostingDate)
                            al2.Add(trans.PostingDate)

                            ' The third candidate date is the day after the client's last general
                            ' ledger closing, at midnight. For example, a closing at 17:00 on the
                            ' 31st gives 00:00 on the 1st.
                            dc = SharedObjects.Globals.CCSettings.GetLastClosingDate(curtrans.ClientID, AlmeVo.Enums.ClosingTypes.GeneralLedger)
                            dc = dc.AddDays(1)
                            dc = New DateTime(dc.Year, dc.Month, dc.Day, 0, 0, 0)
                            al2.Add(dc)

                            ' The posting date is the date that DateSorter places last among the
                            ' charge date, the credit date and the post-closing date, with the
                            ' time cut to midnight.
                            al2.Sort(New BelteLin.ARAutomation.DateSorter)

                            dp = al2.Item(al2.Count - 1)
                            dp = New DateTime(dp.Year, dp.Month, dp.Day, 0, 0, 0)

                            AP.PostingDate = dp
                            ' The debit account comes from the charge's posting code. The credit
                            ' account comes from the charge on an accrual basis and from the new
                            ' credit's posting code otherwise.
                            Dim apProcess As New Common_Objects.AppliedPaymentProcess(AP, trans.ClientID, curtrans.PostingCode.DebitGLAcctID, IIf(curtrans.ARBasis = AlmeVo.Enums.AccountingBasis.Accrual, curtrans.PostingCode.CreditGLAcctID, trans.PostingCode.CreditGLAcctID), trans.CostCenterID, curtrans.CostCenterID, dp, CaliberData.GeneralLedgerEntry.GLSources.None)

                            If Not apProcess.Post(DT, sErrorDescription) Then
                                MsgBox(sErrorDescription, MsgBoxStyle.Exclamation, gBrandName)
                            Else
                                ' The account is reloaded only after the applied payment has
                                ' posted.
                                LoadTransactionAccount_THREADED()
                            End If
                        End If
                    End If
                End If
            End Using
        End If

        Exit Sub

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles tsbDeposits.ItemClick
        ' Opens the deposit selection dialog modally, passing mClientID negated.
        Dim fsift As New frmSelectItemsForDeposit(mClientID * -1)
        fsift.ShowDialog()
        Exit Sub
    End Sub

    Private Sub frmTransactionAccount_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Without a pending transaction to select, the form selects the remembered row, if any.
        ' This happens only when data is loaded and the row is not hidden, and any error in
        ' selecting it is ignored.
        If bSelectTransaction = False Then
            If mRowToSelect > -1 Then
                Try
                    If SourceDT IsNot Nothing AndAlso SourceDT.Rows.Count > 0 Then
                        If RowVisibility(mRowToSelect) = True Then
                            gvmain.SelectRow(mRowToSelect)
                            gvmain.FocusedRowHandle = mRowToSelect
                            gvmain.MakeRowVisible(mRowToSelect)
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        Else
            ' After the requested transaction is selected, the request is reset so it is not acted
            ' on again.
            SelectTransaction(iTransactionID)

            iTransactionID = 0
            bSelectTransaction = False
        End If
    End Sub

    Private Sub frmTransactionAccount_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Sizing changes made while the form is still loading are not saved.
        If mbFormLoading = False Then
            SaveSettings()
        End If
    End Sub

    Private Sub gvmain_TopRowChanged(sender As Object, e As EventArgs) Handles gvmain.TopRowChanged
        ' The side panels are drawn to match the grid's rows. Update repaints them at once,
        ' instead of waiting for the queued paint after Invalidate, so they keep pace with
        ' scrolling.
        Me.pnlLeft.Invalidate()
        Me.pnlRight.Invalidate()
        Me.pnlLeft.Update()
        Me.pnlRight.Update()
        Exit Sub
    End Sub

#End Region

End Class
